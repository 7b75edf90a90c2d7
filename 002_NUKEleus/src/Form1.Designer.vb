Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.Wizard1 = New Divelements.WizardFramework.Wizard
        Me.pageExtractFiles = New Divelements.WizardFramework.WizardPage
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblFile = New System.Windows.Forms.Label
        Me.lblExtract = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPause = New System.Windows.Forms.Button
        Me.btnExtract = New System.Windows.Forms.Button
        Me.pageVirtualDirectory = New Divelements.WizardFramework.WizardPage
        Me.lblServerName = New System.Windows.Forms.Label
        Me.txtServerName = New System.Windows.Forms.TextBox
        Me.btnCreateVDir = New System.Windows.Forms.Button
        Me.lblVirDir = New System.Windows.Forms.Label
        Me.lnkSample = New System.Windows.Forms.LinkLabel
        Me.txtVirutalDirectory = New System.Windows.Forms.TextBox
        Me.lblVirtualDirectory = New System.Windows.Forms.Label
        Me.pageDatabase = New Divelements.WizardFramework.WizardPage
        Me.lblData = New System.Windows.Forms.Label
        Me.btnCreateDatabase = New System.Windows.Forms.Button
        Me.lblConnString = New System.Windows.Forms.Label
        Me.chkIntegrated = New System.Windows.Forms.CheckBox
        Me.txtDatabase = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtLogin = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.lblServer = New System.Windows.Forms.Label
        Me.FinishPage1 = New Divelements.WizardFramework.FinishPage
        Me.chkLaunch = New System.Windows.Forms.CheckBox
        Me.lnkGoto = New System.Windows.Forms.LinkLabel
        Me.pageChooseFolder = New Divelements.WizardFramework.WizardPage
        Me.lblChooseFolder = New System.Windows.Forms.Label
        Me.bfFolder = New BrowseField.BrowseField
        Me.pageLocateZipFile = New Divelements.WizardFramework.WizardPage
        Me.lnkSourceForge = New System.Windows.Forms.LinkLabel
        Me.lnkDotNetNuke = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.bfFileName = New BrowseField.BrowseField
        Me.pageInstallationMethod = New Divelements.WizardFramework.WizardPage
        Me.lblAdvanced = New System.Windows.Forms.Label
        Me.lblQuickstart = New System.Windows.Forms.Label
        Me.rbAdvanced = New System.Windows.Forms.RadioButton
        Me.rbQuickStart = New System.Windows.Forms.RadioButton
        Me.pageAcceptLicense = New Divelements.WizardFramework.WizardPage
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.rtbAcceptLicense = New System.Windows.Forms.RichTextBox
        Me.lblAcceptLicense = New System.Windows.Forms.Label
        Me.IntroductionPage1 = New Divelements.WizardFramework.IntroductionPage
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lnkSharpZipLib = New System.Windows.Forms.LinkLabel
        Me.lnkDivElements = New System.Windows.Forms.LinkLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.IntroductionPage2 = New Divelements.WizardFramework.IntroductionPage
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
        Me.Label6 = New System.Windows.Forms.Label
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel
        Me.Wizard1.SuspendLayout()
        Me.pageExtractFiles.SuspendLayout()
        Me.pageVirtualDirectory.SuspendLayout()
        Me.pageDatabase.SuspendLayout()
        Me.FinishPage1.SuspendLayout()
        Me.pageChooseFolder.SuspendLayout()
        Me.pageLocateZipFile.SuspendLayout()
        Me.pageInstallationMethod.SuspendLayout()
        Me.pageAcceptLicense.SuspendLayout()
        Me.IntroductionPage1.SuspendLayout()
        Me.IntroductionPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Wizard1
        '
        Me.Wizard1.BannerImage = CType(resources.GetObject("Wizard1.BannerImage"), System.Drawing.Image)
        Me.Wizard1.Controls.Add(Me.IntroductionPage1)
        Me.Wizard1.Controls.Add(Me.pageExtractFiles)
        Me.Wizard1.Controls.Add(Me.pageLocateZipFile)
        Me.Wizard1.Controls.Add(Me.pageChooseFolder)
        Me.Wizard1.Controls.Add(Me.pageAcceptLicense)
        Me.Wizard1.Controls.Add(Me.pageVirtualDirectory)
        Me.Wizard1.Controls.Add(Me.pageDatabase)
        Me.Wizard1.Controls.Add(Me.FinishPage1)
        Me.Wizard1.Controls.Add(Me.pageInstallationMethod)
        Me.Wizard1.Location = New System.Drawing.Point(0, 0)
        Me.Wizard1.MarginImage = CType(resources.GetObject("Wizard1.MarginImage"), System.Drawing.Image)
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.SelectedPage = Me.IntroductionPage1
        Me.Wizard1.TabIndex = 0
        '
        'pageExtractFiles
        '
        Me.pageExtractFiles.Controls.Add(Me.ProgressBar1)
        Me.pageExtractFiles.Controls.Add(Me.lblFile)
        Me.pageExtractFiles.Controls.Add(Me.lblExtract)
        Me.pageExtractFiles.Controls.Add(Me.btnCancel)
        Me.pageExtractFiles.Controls.Add(Me.btnPause)
        Me.pageExtractFiles.Controls.Add(Me.btnExtract)
        Me.pageExtractFiles.Description = "Extract the DotNetNuke files to the installation folder"
        Me.pageExtractFiles.Location = New System.Drawing.Point(19, 73)
        Me.pageExtractFiles.Name = "pageExtractFiles"
        Me.pageExtractFiles.NextPage = Me.pageVirtualDirectory
        Me.pageExtractFiles.PreviousPage = Me.pageChooseFolder
        Me.pageExtractFiles.Size = New System.Drawing.Size(459, 227)
        Me.pageExtractFiles.TabIndex = 1009
        Me.pageExtractFiles.Text = "Extract Files"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(32, 144)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(392, 23)
        Me.ProgressBar1.TabIndex = 5
        '
        'lblFile
        '
        Me.lblFile.Location = New System.Drawing.Point(29, 112)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(400, 23)
        Me.lblFile.TabIndex = 4
        '
        'lblExtract
        '
        Me.lblExtract.Location = New System.Drawing.Point(29, 8)
        Me.lblExtract.Name = "lblExtract"
        Me.lblExtract.Size = New System.Drawing.Size(403, 56)
        Me.lblExtract.TabIndex = 3
        Me.lblExtract.Text = "Click the 'Extract Files' button to begin the unzipping process. This process ma" & _
            "y take a few minutes depending on the speed of your computer. You may choose to " & _
            "pause or cancel the process as required. Once the files are extracted, the insta" & _
            "llation can proceed. CAUTION - Existing files will be overwritten!"
        '
        'btnCancel
        '
        Me.btnCancel.Enabled = False
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(288, 176)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'btnPause
        '
        Me.btnPause.Enabled = False
        Me.btnPause.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPause.Location = New System.Drawing.Point(96, 176)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(80, 23)
        Me.btnPause.TabIndex = 1
        Me.btnPause.Text = "Pause"
        '
        'btnExtract
        '
        Me.btnExtract.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExtract.Location = New System.Drawing.Point(96, 72)
        Me.btnExtract.Name = "btnExtract"
        Me.btnExtract.Size = New System.Drawing.Size(280, 23)
        Me.btnExtract.TabIndex = 0
        Me.btnExtract.Text = "Extract Files"
        '
        'pageVirtualDirectory
        '
        Me.pageVirtualDirectory.Controls.Add(Me.lblServerName)
        Me.pageVirtualDirectory.Controls.Add(Me.txtServerName)
        Me.pageVirtualDirectory.Controls.Add(Me.btnCreateVDir)
        Me.pageVirtualDirectory.Controls.Add(Me.lblVirDir)
        Me.pageVirtualDirectory.Controls.Add(Me.lnkSample)
        Me.pageVirtualDirectory.Controls.Add(Me.txtVirutalDirectory)
        Me.pageVirtualDirectory.Controls.Add(Me.lblVirtualDirectory)
        Me.pageVirtualDirectory.Description = "Create the virtual directory"
        Me.pageVirtualDirectory.Location = New System.Drawing.Point(19, 73)
        Me.pageVirtualDirectory.Name = "pageVirtualDirectory"
        Me.pageVirtualDirectory.NextPage = Me.pageDatabase
        Me.pageVirtualDirectory.PreviousPage = Me.pageExtractFiles
        Me.pageVirtualDirectory.Size = New System.Drawing.Size(459, 227)
        Me.pageVirtualDirectory.TabIndex = 1010
        Me.pageVirtualDirectory.Text = "Create Virtual Directory"
        '
        'lblServerName
        '
        Me.lblServerName.AutoSize = True
        Me.lblServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerName.Location = New System.Drawing.Point(29, 72)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(73, 16)
        Me.lblServerName.TabIndex = 6
        Me.lblServerName.Text = "Server Name"
        '
        'txtServerName
        '
        Me.txtServerName.Location = New System.Drawing.Point(29, 88)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(400, 20)
        Me.txtServerName.TabIndex = 5
        Me.txtServerName.Text = "localhost"
        '
        'btnCreateVDir
        '
        Me.btnCreateVDir.Location = New System.Drawing.Point(133, 192)
        Me.btnCreateVDir.Name = "btnCreateVDir"
        Me.btnCreateVDir.Size = New System.Drawing.Size(192, 23)
        Me.btnCreateVDir.TabIndex = 4
        Me.btnCreateVDir.Text = "Create Virtual Directory"
        '
        'lblVirDir
        '
        Me.lblVirDir.AutoSize = True
        Me.lblVirDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVirDir.Location = New System.Drawing.Point(29, 120)
        Me.lblVirDir.Name = "lblVirDir"
        Me.lblVirDir.Size = New System.Drawing.Size(123, 16)
        Me.lblVirDir.TabIndex = 3
        Me.lblVirDir.Text = "Virtual Directory Name"
        '
        'lnkSample
        '
        Me.lnkSample.AutoSize = True
        Me.lnkSample.Location = New System.Drawing.Point(160, 168)
        Me.lnkSample.Name = "lnkSample"
        Me.lnkSample.Size = New System.Drawing.Size(142, 16)
        Me.lnkSample.TabIndex = 2
        Me.lnkSample.TabStop = True
        Me.lnkSample.Text = "http://localhost/DotNetNuke"
        '
        'txtVirutalDirectory
        '
        Me.txtVirutalDirectory.Location = New System.Drawing.Point(29, 136)
        Me.txtVirutalDirectory.Name = "txtVirutalDirectory"
        Me.txtVirutalDirectory.Size = New System.Drawing.Size(400, 20)
        Me.txtVirutalDirectory.TabIndex = 1
        Me.txtVirutalDirectory.Text = "DotNetNuke"
        '
        'lblVirtualDirectory
        '
        Me.lblVirtualDirectory.Location = New System.Drawing.Point(32, 8)
        Me.lblVirtualDirectory.Name = "lblVirtualDirectory"
        Me.lblVirtualDirectory.Size = New System.Drawing.Size(400, 64)
        Me.lblVirtualDirectory.TabIndex = 0
        Me.lblVirtualDirectory.Text = "A virtual directory must be created and associated with the folder that DotNetNu" & _
            "ke is installed in. Use the TextBox below to enter the name of the virtual dire" & _
            "ctory you wish to create. A sample preview of the resulting hyperlink is display" & _
            "ed below."
        '
        'pageDatabase
        '
        Me.pageDatabase.Controls.Add(Me.lblData)
        Me.pageDatabase.Controls.Add(Me.btnCreateDatabase)
        Me.pageDatabase.Controls.Add(Me.lblConnString)
        Me.pageDatabase.Controls.Add(Me.chkIntegrated)
        Me.pageDatabase.Controls.Add(Me.txtDatabase)
        Me.pageDatabase.Controls.Add(Me.Label4)
        Me.pageDatabase.Controls.Add(Me.txtPassword)
        Me.pageDatabase.Controls.Add(Me.Label3)
        Me.pageDatabase.Controls.Add(Me.txtLogin)
        Me.pageDatabase.Controls.Add(Me.Label2)
        Me.pageDatabase.Controls.Add(Me.txtServer)
        Me.pageDatabase.Controls.Add(Me.lblServer)
        Me.pageDatabase.Description = "Create the DotNetNuke database"
        Me.pageDatabase.Location = New System.Drawing.Point(19, 73)
        Me.pageDatabase.Name = "pageDatabase"
        Me.pageDatabase.NextPage = Me.FinishPage1
        Me.pageDatabase.PreviousPage = Me.pageVirtualDirectory
        Me.pageDatabase.Size = New System.Drawing.Size(459, 227)
        Me.pageDatabase.TabIndex = 1011
        Me.pageDatabase.Text = "Create Database"
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(32, 8)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(400, 56)
        Me.lblData.TabIndex = 11
        Me.lblData.Text = "Enter your database connection information below. Use the same login/password tha" & _
            "t DotNetNuke will use - this same info will be placed into the Web.Config file a" & _
            "s well."
        '
        'btnCreateDatabase
        '
        Me.btnCreateDatabase.Location = New System.Drawing.Point(136, 200)
        Me.btnCreateDatabase.Name = "btnCreateDatabase"
        Me.btnCreateDatabase.Size = New System.Drawing.Size(192, 23)
        Me.btnCreateDatabase.TabIndex = 10
        Me.btnCreateDatabase.Text = "Create Database"
        '
        'lblConnString
        '
        Me.lblConnString.Location = New System.Drawing.Point(32, 160)
        Me.lblConnString.Name = "lblConnString"
        Me.lblConnString.Size = New System.Drawing.Size(400, 23)
        Me.lblConnString.TabIndex = 9
        Me.lblConnString.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkIntegrated
        '
        Me.chkIntegrated.Location = New System.Drawing.Point(120, 128)
        Me.chkIntegrated.Name = "chkIntegrated"
        Me.chkIntegrated.Size = New System.Drawing.Size(152, 24)
        Me.chkIntegrated.TabIndex = 8
        Me.chkIntegrated.Text = "Use Integrated Security"
        '
        'txtDatabase
        '
        Me.txtDatabase.Location = New System.Drawing.Point(320, 72)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New System.Drawing.Size(88, 20)
        Me.txtDatabase.TabIndex = 7
        Me.txtDatabase.Text = "DotNetNuke"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(232, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Database"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(320, 104)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(88, 20)
        Me.txtPassword.TabIndex = 5
        Me.txtPassword.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(232, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Password"
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(120, 104)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(88, 20)
        Me.txtLogin.TabIndex = 3
        Me.txtLogin.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(32, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Login Name"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(120, 72)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(88, 20)
        Me.txtServer.TabIndex = 1
        Me.txtServer.Text = "(local)"
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer.Location = New System.Drawing.Point(32, 72)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(73, 16)
        Me.lblServer.TabIndex = 0
        Me.lblServer.Text = "Server Name"
        '
        'FinishPage1
        '
        Me.FinishPage1.Controls.Add(Me.chkLaunch)
        Me.FinishPage1.Controls.Add(Me.lnkGoto)
        Me.FinishPage1.FinishText = "DotNetNuke is now installed and ready for use. It can accessed at the following l" & _
            "ocation."
        Me.FinishPage1.Location = New System.Drawing.Point(177, 66)
        Me.FinishPage1.Name = "FinishPage1"
        Me.FinishPage1.PreviousPage = Me.pageDatabase
        Me.FinishPage1.Size = New System.Drawing.Size(307, 234)
        Me.FinishPage1.TabIndex = 1005
        Me.FinishPage1.Text = "DotNetNuke Installation Complete"
        '
        'chkLaunch
        '
        Me.chkLaunch.Checked = True
        Me.chkLaunch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLaunch.Location = New System.Drawing.Point(73, 88)
        Me.chkLaunch.Name = "chkLaunch"
        Me.chkLaunch.Size = New System.Drawing.Size(160, 24)
        Me.chkLaunch.TabIndex = 1
        Me.chkLaunch.Text = "Launch DotNetNuke Now"
        '
        'lnkGoto
        '
        Me.lnkGoto.Location = New System.Drawing.Point(0, 40)
        Me.lnkGoto.Name = "lnkGoto"
        Me.lnkGoto.Size = New System.Drawing.Size(304, 23)
        Me.lnkGoto.TabIndex = 0
        '
        'pageChooseFolder
        '
        Me.pageChooseFolder.Controls.Add(Me.lblChooseFolder)
        Me.pageChooseFolder.Controls.Add(Me.bfFolder)
        Me.pageChooseFolder.Description = "Create or locate the installation folder"
        Me.pageChooseFolder.Location = New System.Drawing.Point(19, 73)
        Me.pageChooseFolder.Name = "pageChooseFolder"
        Me.pageChooseFolder.NextPage = Me.pageExtractFiles
        Me.pageChooseFolder.PreviousPage = Me.pageLocateZipFile
        Me.pageChooseFolder.Size = New System.Drawing.Size(459, 227)
        Me.pageChooseFolder.TabIndex = 1008
        Me.pageChooseFolder.Text = "Choose Installation Folder"
        '
        'lblChooseFolder
        '
        Me.lblChooseFolder.Location = New System.Drawing.Point(32, 56)
        Me.lblChooseFolder.Name = "lblChooseFolder"
        Me.lblChooseFolder.Size = New System.Drawing.Size(400, 152)
        Me.lblChooseFolder.TabIndex = 1
        Me.lblChooseFolder.Text = "Use the BrowseField above to locate the installation folder for the DotNetNuke fi" & _
            "les. If you specify a folder that does not exist, it will be created when the ""N" & _
            "ext"" button is clicked. It is reccomeded that DotNetNuke be installed in a folde" & _
            "r that is NOT located under the /Inetpub/wwwroot folder. Instead, place it in a " & _
            "seperate location, and a Virtual Directory will be created for it."
        '
        'bfFolder
        '
        Me.bfFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.bfFolder.BrowseType = BrowseField.BrowseField.BrowseTypes.Folder
        Me.bfFolder.Caption = "Specify the location to install DotNetNuke"
        Me.bfFolder.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bfFolder.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfFolder.CaptionStyle = BrowseField.BrowseField.CaptionStyles.Top
        Me.bfFolder.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.bfFolder.FileDialogTitle = "Locate the DotNetNuke Installation Folder"
        Me.bfFolder.FolderDialogDescription = "Locate the DotNetNuke Installation Folder"
        Me.bfFolder.HideSelection = True
        Me.bfFolder.Location = New System.Drawing.Point(29, 8)
        Me.bfFolder.Name = "bfFolder"
        Me.bfFolder.PasswordChar = Microsoft.VisualBasic.ChrW(0)
        Me.bfFolder.ReadOnly = False
        Me.bfFolder.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.bfFolder.SelectionLength = 0
        Me.bfFolder.Size = New System.Drawing.Size(403, 40)
        Me.bfFolder.TabIndex = 0
        Me.bfFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.bfFolder.TextBackColor = System.Drawing.SystemColors.Window
        Me.bfFolder.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bfFolder.TextForeColor = System.Drawing.SystemColors.WindowText
        '
        'pageLocateZipFile
        '
        Me.pageLocateZipFile.Controls.Add(Me.lnkSourceForge)
        Me.pageLocateZipFile.Controls.Add(Me.lnkDotNetNuke)
        Me.pageLocateZipFile.Controls.Add(Me.Label1)
        Me.pageLocateZipFile.Controls.Add(Me.bfFileName)
        Me.pageLocateZipFile.Description = "Choose the zip file to install from"
        Me.pageLocateZipFile.Location = New System.Drawing.Point(19, 73)
        Me.pageLocateZipFile.Name = "pageLocateZipFile"
        Me.pageLocateZipFile.NextPage = Me.pageChooseFolder
        Me.pageLocateZipFile.PreviousPage = Me.pageInstallationMethod
        Me.pageLocateZipFile.Size = New System.Drawing.Size(459, 227)
        Me.pageLocateZipFile.TabIndex = 1007
        Me.pageLocateZipFile.Text = "Locate DotNetNuke Zip File"
        '
        'lnkSourceForge
        '
        Me.lnkSourceForge.AutoSize = True
        Me.lnkSourceForge.Location = New System.Drawing.Point(194, 176)
        Me.lnkSourceForge.Name = "lnkSourceForge"
        Me.lnkSourceForge.Size = New System.Drawing.Size(70, 16)
        Me.lnkSourceForge.TabIndex = 3
        Me.lnkSourceForge.TabStop = True
        Me.lnkSourceForge.Text = "SourceForge"
        '
        'lnkDotNetNuke
        '
        Me.lnkDotNetNuke.AutoSize = True
        Me.lnkDotNetNuke.Location = New System.Drawing.Point(196, 152)
        Me.lnkDotNetNuke.Name = "lnkDotNetNuke"
        Me.lnkDotNetNuke.Size = New System.Drawing.Size(66, 16)
        Me.lnkDotNetNuke.TabIndex = 2
        Me.lnkDotNetNuke.TabStop = True
        Me.lnkDotNetNuke.Text = "DotNetNuke"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(400, 72)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Installation of DotNetNuke requires a valid DotNetNuke zip file downloaded from t" & _
            "he DotNetNuke website or Sourceforge. This allows the installer to work with mos" & _
            "t any version of DotNetNuke as required. If you do not currently have a copy of " & _
            "the DotNetNuke zip file, then use the links below to download it, and then locat" & _
            "e the file using the BrowseField above."
        '
        'bfFileName
        '
        Me.bfFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.bfFileName.BrowseType = BrowseField.BrowseField.BrowseTypes.File
        Me.bfFileName.Caption = "DotNetNuke Zip File Location:"
        Me.bfFileName.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bfFileName.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfFileName.CaptionStyle = BrowseField.BrowseField.CaptionStyles.Top
        Me.bfFileName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.bfFileName.FileDialogFilter = "Zip files (*.zip)|*.zip"
        Me.bfFileName.FileDialogTitle = "Locate DotNetNuke Zip File"
        Me.bfFileName.HideSelection = True
        Me.bfFileName.Location = New System.Drawing.Point(29, 8)
        Me.bfFileName.Name = "bfFileName"
        Me.bfFileName.PasswordChar = Microsoft.VisualBasic.ChrW(0)
        Me.bfFileName.ReadOnly = False
        Me.bfFileName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.bfFileName.SelectionLength = 0
        Me.bfFileName.Size = New System.Drawing.Size(400, 40)
        Me.bfFileName.TabIndex = 0
        Me.bfFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.bfFileName.TextBackColor = System.Drawing.SystemColors.Window
        Me.bfFileName.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bfFileName.TextForeColor = System.Drawing.SystemColors.WindowText
        '
        'pageInstallationMethod
        '
        Me.pageInstallationMethod.Controls.Add(Me.lblAdvanced)
        Me.pageInstallationMethod.Controls.Add(Me.lblQuickstart)
        Me.pageInstallationMethod.Controls.Add(Me.rbAdvanced)
        Me.pageInstallationMethod.Controls.Add(Me.rbQuickStart)
        Me.pageInstallationMethod.Description = "Choose either the QuickStart or Advanced Installation Method"
        Me.pageInstallationMethod.Location = New System.Drawing.Point(19, 73)
        Me.pageInstallationMethod.Name = "pageInstallationMethod"
        Me.pageInstallationMethod.NextPage = Me.pageLocateZipFile
        Me.pageInstallationMethod.PreviousPage = Me.pageAcceptLicense
        Me.pageInstallationMethod.Size = New System.Drawing.Size(459, 227)
        Me.pageInstallationMethod.TabIndex = 1006
        Me.pageInstallationMethod.Text = "Choose Installation Method"
        '
        'lblAdvanced
        '
        Me.lblAdvanced.Location = New System.Drawing.Point(29, 136)
        Me.lblAdvanced.Name = "lblAdvanced"
        Me.lblAdvanced.Size = New System.Drawing.Size(400, 80)
        Me.lblAdvanced.TabIndex = 3
        Me.lblAdvanced.Text = "Use the Advanced Install option if you already have another instance of DotNetNuk" & _
            "e installed, or if you need more control over the location and naming options fo" & _
            "r any reason."
        '
        'lblQuickstart
        '
        Me.lblQuickstart.Location = New System.Drawing.Point(29, 32)
        Me.lblQuickstart.Name = "lblQuickstart"
        Me.lblQuickstart.Size = New System.Drawing.Size(400, 80)
        Me.lblQuickstart.TabIndex = 2
        Me.lblQuickstart.Text = "Use the Quick Start option to install DotNetNuke using the default directories an" & _
            "d database names.  In this case, the appliation will be installed into C:\DotNetNuk" & _
            "e, and the database will be called DotNetNuke as well. Quick Start is reccomende" & _
            "d if you are using only one instance of DotNetNuke, or in a single user environm" & _
            "ent."
        '
        'rbAdvanced
        '
        Me.rbAdvanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAdvanced.Location = New System.Drawing.Point(29, 112)
        Me.rbAdvanced.Name = "rbAdvanced"
        Me.rbAdvanced.Size = New System.Drawing.Size(400, 24)
        Me.rbAdvanced.TabIndex = 1
        Me.rbAdvanced.Text = "Advanced Install"
        '
        'rbQuickStart
        '
        Me.rbQuickStart.Checked = True
        Me.rbQuickStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbQuickStart.Location = New System.Drawing.Point(29, 8)
        Me.rbQuickStart.Name = "rbQuickStart"
        Me.rbQuickStart.Size = New System.Drawing.Size(400, 24)
        Me.rbQuickStart.TabIndex = 0
        Me.rbQuickStart.TabStop = True
        Me.rbQuickStart.Text = "Quick Start  (reccomended)"
        '
        'pageAcceptLicense
        '
        Me.pageAcceptLicense.Controls.Add(Me.CheckBox1)
        Me.pageAcceptLicense.Controls.Add(Me.rtbAcceptLicense)
        Me.pageAcceptLicense.Controls.Add(Me.lblAcceptLicense)
        Me.pageAcceptLicense.Description = "Review and accept the license to continue"
        Me.pageAcceptLicense.Location = New System.Drawing.Point(19, 73)
        Me.pageAcceptLicense.Name = "pageAcceptLicense"
        Me.pageAcceptLicense.NextPage = Me.pageInstallationMethod
        Me.pageAcceptLicense.PreviousPage = Me.IntroductionPage1
        Me.pageAcceptLicense.Size = New System.Drawing.Size(459, 227)
        Me.pageAcceptLicense.TabIndex = 1004
        Me.pageAcceptLicense.Text = "Accept License"
        '
        'CheckBox1
        '
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(29, 208)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(176, 24)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "Accept License and Continue"
        '
        'rtbAcceptLicense
        '
        Me.rtbAcceptLicense.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbAcceptLicense.Location = New System.Drawing.Point(28, 16)
        Me.rtbAcceptLicense.Name = "rtbAcceptLicense"
        Me.rtbAcceptLicense.Size = New System.Drawing.Size(403, 192)
        Me.rtbAcceptLicense.TabIndex = 1
        Me.rtbAcceptLicense.Text = ""
        '
        'lblAcceptLicense
        '
        Me.lblAcceptLicense.AutoSize = True
        Me.lblAcceptLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcceptLicense.Location = New System.Drawing.Point(29, 0)
        Me.lblAcceptLicense.Name = "lblAcceptLicense"
        Me.lblAcceptLicense.Size = New System.Drawing.Size(249, 16)
        Me.lblAcceptLicense.TabIndex = 0
        Me.lblAcceptLicense.Text = "Please read the following information carefully:"
        '
        'IntroductionPage1
        '
        Me.IntroductionPage1.Controls.Add(Me.LinkLabel5)
        Me.IntroductionPage1.Controls.Add(Me.LinkLabel1)
        Me.IntroductionPage1.Controls.Add(Me.lnkSharpZipLib)
        Me.IntroductionPage1.Controls.Add(Me.lnkDivElements)
        Me.IntroductionPage1.Controls.Add(Me.Label5)
        Me.IntroductionPage1.IntroductionText = "This wizard will assist you with various tasks required to install DotNetNuke. Th" & _
            "is wizard is BETA software, which means bugs are expected. Please use with caut" & _
            "ion."
        Me.IntroductionPage1.Location = New System.Drawing.Point(177, 66)
        Me.IntroductionPage1.Name = "IntroductionPage1"
        Me.IntroductionPage1.NextPage = Me.pageAcceptLicense
        Me.IntroductionPage1.Size = New System.Drawing.Size(307, 234)
        Me.IntroductionPage1.TabIndex = 1003
        Me.IntroductionPage1.Text = "DotNetNuke Installation Wizard"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(78, 152)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(151, 16)
        Me.LinkLabel1.TabIndex = 3
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "BrowseControls - Sam Porter"
        '
        'lnkSharpZipLib
        '
        Me.lnkSharpZipLib.AutoSize = True
        Me.lnkSharpZipLib.Location = New System.Drawing.Point(96, 128)
        Me.lnkSharpZipLib.Name = "lnkSharpZipLib"
        Me.lnkSharpZipLib.Size = New System.Drawing.Size(114, 16)
        Me.lnkSharpZipLib.TabIndex = 2
        Me.lnkSharpZipLib.TabStop = True
        Me.lnkSharpZipLib.Text = "SharpZipLib - ic#code"
        '
        'lnkDivElements
        '
        Me.lnkDivElements.AutoSize = True
        Me.lnkDivElements.Location = New System.Drawing.Point(67, 104)
        Me.lnkDivElements.Name = "lnkDivElements"
        Me.lnkDivElements.Size = New System.Drawing.Size(173, 16)
        Me.lnkDivElements.TabIndex = 1
        Me.lnkDivElements.TabStop = True
        Me.lnkDivElements.Text = "Wizard Framework - DivElements"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(304, 32)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "NUKEleus uses the following technologies and components, with much thanks to:"
        '
        'IntroductionPage2
        '
        Me.IntroductionPage2.Controls.Add(Me.LinkLabel2)
        Me.IntroductionPage2.Controls.Add(Me.LinkLabel3)
        Me.IntroductionPage2.Controls.Add(Me.LinkLabel4)
        Me.IntroductionPage2.Controls.Add(Me.Label6)
        Me.IntroductionPage2.IntroductionText = "This wizard will assist you with various tasks required to install DotNetNuke. Th" & _
            "is wizard is BETA software, which means bugs are expected. Please use with caut" & _
            "ion."
        Me.IntroductionPage2.Location = New System.Drawing.Point(8, 8)
        Me.IntroductionPage2.Name = "IntroductionPage2"
        Me.IntroductionPage2.NextPage = Me.pageAcceptLicense
        Me.IntroductionPage2.Size = New System.Drawing.Size(307, 234)
        Me.IntroductionPage2.TabIndex = 1004
        Me.IntroductionPage2.Text = "DotNetNuke Installation Wizard"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(78, 152)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(151, 16)
        Me.LinkLabel2.TabIndex = 3
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "BrowseControls - Sam Porter"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(96, 128)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(114, 16)
        Me.LinkLabel3.TabIndex = 2
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "SharpZipLib - ic#code"
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(67, 104)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(173, 16)
        Me.LinkLabel4.TabIndex = 1
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Wizard Framework - DivElements"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(304, 32)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "NUKEleus uses the following technologies and components, with much thanks to:"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.Location = New System.Drawing.Point(132, 184)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(43, 16)
        Me.LinkLabel5.TabIndex = 4
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "SetACL"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(497, 360)
        Me.Controls.Add(Me.Wizard1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NUKEleus"
        Me.Wizard1.ResumeLayout(False)
        Me.pageExtractFiles.ResumeLayout(False)
        Me.pageVirtualDirectory.ResumeLayout(False)
        Me.pageDatabase.ResumeLayout(False)
        Me.FinishPage1.ResumeLayout(False)
        Me.pageChooseFolder.ResumeLayout(False)
        Me.pageLocateZipFile.ResumeLayout(False)
        Me.pageInstallationMethod.ResumeLayout(False)
        Me.pageAcceptLicense.ResumeLayout(False)
        Me.IntroductionPage1.ResumeLayout(False)
        Me.IntroductionPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblExtract As System.Windows.Forms.Label
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnExtract As System.Windows.Forms.Button
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents pageExtractFiles As Divelements.WizardFramework.WizardPage
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents bfFolder As BrowseField.BrowseField
    Friend WithEvents lblChooseFolder As System.Windows.Forms.Label
    Friend WithEvents pageChooseFolder As Divelements.WizardFramework.WizardPage
    Friend WithEvents pageLocateZipFile As Divelements.WizardFramework.WizardPage
    Friend WithEvents pageVirtualDirectory As Divelements.WizardFramework.WizardPage
    Friend WithEvents lnkSourceForge As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDotNetNuke As System.Windows.Forms.LinkLabel
    Friend WithEvents lblVirtualDirectory As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkSample As System.Windows.Forms.LinkLabel
    Friend WithEvents bfFileName As BrowseField.BrowseField
    Friend WithEvents txtVirutalDirectory As System.Windows.Forms.TextBox
    Friend WithEvents lblVirDir As System.Windows.Forms.Label
    Friend WithEvents lblAdvanced As System.Windows.Forms.Label
    Friend WithEvents btnCreateVDir As System.Windows.Forms.Button
    Friend WithEvents lblQuickstart As System.Windows.Forms.Label
    Friend WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents rbAdvanced As System.Windows.Forms.RadioButton
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents rbQuickStart As System.Windows.Forms.RadioButton
    Friend WithEvents pageInstallationMethod As Divelements.WizardFramework.WizardPage
    Friend WithEvents rtbAcceptLicense As System.Windows.Forms.RichTextBox
    Friend WithEvents pageAcceptLicense As Divelements.WizardFramework.WizardPage
    Friend WithEvents pageDatabase As Divelements.WizardFramework.WizardPage
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAcceptLicense As System.Windows.Forms.Label
    Friend WithEvents FinishPage1 As Divelements.WizardFramework.FinishPage
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents IntroductionPage1 As Divelements.WizardFramework.IntroductionPage
    Friend WithEvents Wizard1 As Divelements.WizardFramework.Wizard
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtDatabase As System.Windows.Forms.TextBox
    Friend WithEvents chkIntegrated As System.Windows.Forms.CheckBox
    Friend WithEvents lblConnString As System.Windows.Forms.Label
    Friend WithEvents btnCreateDatabase As System.Windows.Forms.Button
    Friend WithEvents chkLaunch As System.Windows.Forms.CheckBox
    Friend WithEvents lnkGoto As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lnkDivElements As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSharpZipLib As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblData As System.Windows.Forms.Label
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents IntroductionPage2 As Divelements.WizardFramework.IntroductionPage

End Class
