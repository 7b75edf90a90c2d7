' Stand-in for Divelements.WizardFramework, which no package registry serves.
' A plain wizard control with only the members the wizard form uses: it shows the selected
' page above Back, Next and Cancel buttons, and moves between pages through their events.
Namespace Divelements.WizardFramework

    Public Class Wizard
        Inherits Control

        Private ReadOnly btnBack As New Button With {.Text = "< &Back"}
        Private ReadOnly btnNext As New Button With {.Text = "&Next >"}
        Private ReadOnly btnCancel As New Button With {.Text = "Cancel"}
        Private _selectedPage As WizardPage

        Public Event Cancel As EventHandler
        Public Event Finish As EventHandler

        Public Sub New()
            Dock = DockStyle.Fill
            BackColor = SystemColors.Control
            For Each b As Button In New Button() {btnBack, btnNext, btnCancel}
                b.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
                Controls.Add(b)
            Next
            AddHandler btnBack.Click, AddressOf MoveBack
            AddHandler btnNext.Click, AddressOf MoveNext
            AddHandler btnCancel.Click, Sub() RaiseEvent Cancel(Me, EventArgs.Empty)
        End Sub

        Public Property BannerImage As Image
        Public Property MarginImage As Image

        Public Property SelectedPage As WizardPage
            Get
                Return _selectedPage
            End Get
            Set(ByVal value As WizardPage)
                _selectedPage = value
                For Each c As Control In Controls
                    If TypeOf c Is WizardPage Then c.Visible = c Is value
                Next
                UpdateButtons()
                Invalidate()
            End Set
        End Property

        Public Sub GoBack()
            SelectedPage = _selectedPage.PreviousPage
        End Sub

        Friend Sub UpdateButtons()
            If _selectedPage Is Nothing Then Return
            btnBack.Enabled = _selectedPage.PreviousPage IsNot Nothing
            btnNext.Enabled = _selectedPage.AllowMoveNext
            btnNext.Text = If(_selectedPage.NextPage Is Nothing, "&Finish", "&Next >")
        End Sub

        Private Sub MoveNext(ByVal sender As Object, ByVal e As EventArgs)
            Dim page As WizardPage = _selectedPage
            If page.NextPage Is Nothing Then
                RaiseEvent Finish(Me, EventArgs.Empty)
                Return
            End If
            Dim args As New CancelEventArgs
            page.RaiseBeforeMoveNext(args)
            If Not args.Cancel AndAlso _selectedPage Is page Then Display(page.NextPage)
        End Sub

        Private Sub MoveBack(ByVal sender As Object, ByVal e As EventArgs)
            Dim page As WizardPage = _selectedPage
            Dim args As New CancelEventArgs
            page.RaiseBeforeMoveBack(args)
            If Not args.Cancel AndAlso _selectedPage Is page AndAlso page.PreviousPage IsNot Nothing Then Display(page.PreviousPage)
        End Sub

        Private Sub Display(ByVal page As WizardPage)
            page.RaiseBeforeDisplay()
            SelectedPage = page
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            UpdateButtons()
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim y As Integer = ClientSize.Height - 36
            btnCancel.SetBounds(ClientSize.Width - 87, y, 75, 23)
            btnNext.SetBounds(ClientSize.Width - 172, y, 75, 23)
            btnBack.SetBounds(ClientSize.Width - 247, y, 75, 23)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _selectedPage Is Nothing Then Return
            Dim g As Graphics = e.Graphics
            Dim bottom As Integer = ClientSize.Height - 48
            Dim isTextPage As Boolean = TypeOf _selectedPage Is TextPage
            Using title As New Font(Font.FontFamily, If(isTextPage, 12, Font.Size), FontStyle.Bold)
                If isTextPage Then
                    g.FillRectangle(SystemBrushes.Window, 0, 0, ClientSize.Width, bottom)
                    If MarginImage IsNot Nothing Then g.DrawImage(MarginImage, 0, 0, 164, bottom)
                    g.DrawString(_selectedPage.Text, title, SystemBrushes.WindowText, New RectangleF(177, 12, ClientSize.Width - 190, 50))
                Else
                    g.FillRectangle(SystemBrushes.Window, 0, 0, ClientSize.Width, 64)
                    If BannerImage IsNot Nothing Then g.DrawImage(BannerImage, ClientSize.Width - 60, 8, 48, 48)
                    g.DrawString(_selectedPage.Text, title, SystemBrushes.WindowText, 16, 12)
                    g.DrawString(_selectedPage.Description, Font, SystemBrushes.WindowText, 32, 32)
                    g.DrawLine(SystemPens.ControlDark, 0, 64, ClientSize.Width, 64)
                End If
            End Using
            g.DrawLine(SystemPens.ControlDark, 0, bottom, ClientSize.Width, bottom)
        End Sub

    End Class

    Public Class WizardPage
        Inherits Panel

        Private _allowMoveNext As Boolean = True

        Public Event BeforeMoveNext As CancelEventHandler
        Public Event BeforeMoveBack As CancelEventHandler
        Public Event BeforeDisplay As EventHandler

        Public Property Description As String
        Public Property NextPage As WizardPage
        Public Property PreviousPage As WizardPage

        Public Property AllowMoveNext As Boolean
            Get
                Return _allowMoveNext
            End Get
            Set(ByVal value As Boolean)
                _allowMoveNext = value
                Dim w As Wizard = TryCast(Parent, Wizard)
                If w IsNot Nothing AndAlso w.SelectedPage Is Me Then w.UpdateButtons()
            End Set
        End Property

        Friend Sub RaiseBeforeMoveNext(ByVal e As CancelEventArgs)
            RaiseEvent BeforeMoveNext(Me, e)
        End Sub

        Friend Sub RaiseBeforeMoveBack(ByVal e As CancelEventArgs)
            RaiseEvent BeforeMoveBack(Me, e)
        End Sub

        Friend Sub RaiseBeforeDisplay()
            RaiseEvent BeforeDisplay(Me, EventArgs.Empty)
        End Sub

    End Class

    ' Introduction and finish pages show their text on white, above their own controls.
    Public MustInherit Class TextPage
        Inherits WizardPage

        Protected PageText As String
        Private ReadOnly textHeight As Integer

        Protected Sub New(ByVal textHeight As Integer)
            Me.textHeight = textHeight
            BackColor = SystemColors.Window
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawString(PageText, Font, SystemBrushes.WindowText, New RectangleF(0, 0, Width, textHeight))
        End Sub

    End Class

    Public Class IntroductionPage
        Inherits TextPage

        Public Sub New()
            MyBase.New(56)
        End Sub

        Public Property IntroductionText As String
            Get
                Return PageText
            End Get
            Set(ByVal value As String)
                PageText = value
            End Set
        End Property

    End Class

    Public Class FinishPage
        Inherits TextPage

        Public Sub New()
            MyBase.New(40)
        End Sub

        Public Property FinishText As String
            Get
                Return PageText
            End Get
            Set(ByVal value As String)
                PageText = value
            End Set
        End Property

    End Class

End Namespace
