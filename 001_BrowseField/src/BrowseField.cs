/*
 * A Windows Forms user control that lets the user enter a file or folder path by typing, by
 * dropping files onto its text box, or by clicking a picture that opens a file or folder dialog.
 * The constructor hooks Resize, sets the layout and browse defaults, then builds the docked child
 * panels; the child wrapper properties attach event handlers as each child is assigned. Setting
 * CaptionStyle, Caption or OutDent calls Redraw, which shows one of the two caption labels and
 * sizes PanelTop and PanelIndent to suit. Every path change passes through Textbox1_TextChanged,
 * which can trim it to a file name before raising the control's own TextChanged.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace BrowseField
{
	/// <summary>
	/// Supplies the toolbox icon from the embedded resource "BrowseField.bmp" next to this type.
	/// </summary>
	[ToolboxBitmap(typeof(BrowseField),"BrowseField.bmp")]
	public class BrowseField : UserControl
	{
		#region  Windows Form Designer generated code 

		/// <summary>
		/// Resize is hooked before InitializeComponent, so the handler already runs when the
		/// designer code sets the final size. By then every child has been assigned and
		/// _captionStyle is Top. No Redraw is called here because the designer layout already
		/// matches Top style: PanelIndent has width 0 and LabelLeft is hidden.
		/// </summary>
		public BrowseField()
		{
			Resize += new EventHandler(BrowseField_Resize);

			_captionStyle = CaptionStyles.Top;
			_outdent = 20;
			_BrowseType = BrowseTypes.Folder;
			_FilenameOnly = false;

			//This call is required by the Windows Form Designer.
			InitializeComponent();
		}
		//UserControl overrides dispose to clean up the component list.
		protected override void Dispose(bool disposing)
		{
			if (disposing) {
				if ((components != null)) {
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer. 
		//Do not modify it using the code editor.
		private System.Windows.Forms.Panel _PanelTop;
		internal virtual System.Windows.Forms.Panel PanelTop {
			get { return _PanelTop; }
			set {
				if (_PanelTop != null) {
				}
				_PanelTop = value;
				if (_PanelTop != null) {
				}
			}
		}

		private System.Windows.Forms.Panel _PanelBottom;
		internal virtual System.Windows.Forms.Panel PanelBottom {
			get { return _PanelBottom; }
			set {
				if (_PanelBottom != null) {
				}
				_PanelBottom = value;
				if (_PanelBottom != null) {
				}
			}
		}

		private System.Windows.Forms.Panel _PanelIndent;
		internal virtual System.Windows.Forms.Panel PanelIndent {
			get { return _PanelIndent; }
			set {
				if (_PanelIndent != null) {
				}
				_PanelIndent = value;
				if (_PanelIndent != null) {
				}
			}
		}

		private System.Windows.Forms.Panel _PanelPicture;
		internal virtual System.Windows.Forms.Panel PanelPicture {
			get { return _PanelPicture; }
			set {
				if (_PanelPicture != null) {
				}
				_PanelPicture = value;
				if (_PanelPicture != null) {
				}
			}
		}

		private System.Windows.Forms.PictureBox _PictureBox1;
		internal virtual System.Windows.Forms.PictureBox PictureBox1 {
			get { return _PictureBox1; }
			set {
				if (_PictureBox1 != null) {
					// The old picture box loses its Click handler before the new one is stored, so
					// replacing it never leaves a stale or doubled subscription.
					_PictureBox1.Click -= PictureBox1_Click;
				}
				_PictureBox1 = value;
				if (_PictureBox1 != null) {
					_PictureBox1.Click += PictureBox1_Click;
				}
			}
		}

		private System.Windows.Forms.TextBox _TextBox1;
		internal virtual System.Windows.Forms.TextBox TextBox1 {
			get { return _TextBox1; }
			set {
				if (_TextBox1 != null) {
					// The three handlers are moved from the old text box to the new one.
					// InitializeComponent assigns through this property, and that is how they
					// first get connected.
					_TextBox1.TextChanged -= Textbox1_TextChanged;
					_TextBox1.DragDrop -= TextBox1_DragDrop;
					_TextBox1.DragEnter -= TextBox1_DragEnter;
				}
				_TextBox1 = value;
				if (_TextBox1 != null) {
					_TextBox1.TextChanged += Textbox1_TextChanged;
					_TextBox1.DragDrop += TextBox1_DragDrop;
					_TextBox1.DragEnter += TextBox1_DragEnter;
				}
			}
		}

		private System.Windows.Forms.OpenFileDialog _OpenFileDialog1;
		internal virtual System.Windows.Forms.OpenFileDialog OpenFileDialog1 {
			get { return _OpenFileDialog1; }
			set {
				if (_OpenFileDialog1 != null) {
				}
				_OpenFileDialog1 = value;
				if (_OpenFileDialog1 != null) {
				}
			}
		}

		private System.Windows.Forms.FolderBrowserDialog _FolderBrowserDialog1;
		internal virtual System.Windows.Forms.FolderBrowserDialog FolderBrowserDialog1 {
			get { return _FolderBrowserDialog1; }
			set {
				if (_FolderBrowserDialog1 != null) {
				}
				_FolderBrowserDialog1 = value;
				if (_FolderBrowserDialog1 != null) {
				}
			}
		}

		private System.Windows.Forms.Label _LabelTop;
		internal virtual System.Windows.Forms.Label LabelTop {
			get { return _LabelTop; }
			set {
				if (_LabelTop != null) {
				}
				_LabelTop = value;
				if (_LabelTop != null) {
				}
			}
		}

		private System.Windows.Forms.Label _LabelLeft;
		internal virtual System.Windows.Forms.Label LabelLeft {
			get { return _LabelLeft; }
			set {
				if (_LabelLeft != null) {
				}
				_LabelLeft = value;
				if (_LabelLeft != null) {
				}
			}
		}

		/// <summary>
		/// Children are assigned through the wrapper properties so their handlers get wired. In
		/// each container the Fill-docked child is added before its edge-docked siblings, so
		/// WinForms docks it last and it takes the space left over. PanelBottom fills below
		/// PanelTop, and TextBox1 fills between PanelIndent and PanelPicture.
		/// </summary>
		[System.Diagnostics.DebuggerStepThrough()]private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(BrowseField));
			this.PanelTop = new System.Windows.Forms.Panel();
			this.LabelTop = new System.Windows.Forms.Label();
			this.PanelBottom = new System.Windows.Forms.Panel();
			this.TextBox1 = new System.Windows.Forms.TextBox();
			this.PanelPicture = new System.Windows.Forms.Panel();
			this.PictureBox1 = new System.Windows.Forms.PictureBox();
			this.PanelIndent = new System.Windows.Forms.Panel();
			this.OpenFileDialog1 = new System.Windows.Forms.OpenFileDialog();
			this.FolderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
			this.LabelLeft = new System.Windows.Forms.Label();
			this.PanelTop.SuspendLayout();
			this.PanelBottom.SuspendLayout();
			this.PanelPicture.SuspendLayout();
			this.PanelIndent.SuspendLayout();
			this.SuspendLayout();
			//
			//PanelTop
			//
			this.PanelTop.Controls.Add(this.LabelTop);
			this.PanelTop.Dock = System.Windows.Forms.DockStyle.Top;
			this.PanelTop.Location = new System.Drawing.Point(0, 0);
			this.PanelTop.Name = "PanelTop";
			this.PanelTop.Size = new System.Drawing.Size(288, 20);
			this.PanelTop.TabIndex = 0;
			//
			//LabelTop
			//
			this.LabelTop.AutoSize = true;
			this.LabelTop.Location = new System.Drawing.Point(0, 2);
			this.LabelTop.Name = "LabelTop";
			this.LabelTop.Size = new System.Drawing.Size(43, 16);
			this.LabelTop.TabIndex = 1;
			this.LabelTop.Text = "Caption";
			//
			//PanelBottom
			//
			this.PanelBottom.Controls.Add(this.TextBox1);
			this.PanelBottom.Controls.Add(this.PanelPicture);
			this.PanelBottom.Controls.Add(this.PanelIndent);
			this.PanelBottom.Dock = System.Windows.Forms.DockStyle.Fill;
			this.PanelBottom.Location = new System.Drawing.Point(0, 20);
			this.PanelBottom.Name = "PanelBottom";
			this.PanelBottom.Size = new System.Drawing.Size(288, 20);
			this.PanelBottom.TabIndex = 1;
			//
			//TextBox1
			//
			this.TextBox1.AllowDrop = true;
			this.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.TextBox1.Location = new System.Drawing.Point(0, 0);
			this.TextBox1.Name = "TextBox1";
			this.TextBox1.Size = new System.Drawing.Size(264, 20);
			this.TextBox1.TabIndex = 2;
			this.TextBox1.Text = "";
			//
			//PanelPicture
			//
			this.PanelPicture.Controls.Add(this.PictureBox1);
			this.PanelPicture.Dock = System.Windows.Forms.DockStyle.Right;
			this.PanelPicture.Location = new System.Drawing.Point(264, 0);
			this.PanelPicture.Name = "PanelPicture";
			this.PanelPicture.Size = new System.Drawing.Size(24, 20);
			this.PanelPicture.TabIndex = 1;
			//
			//PictureBox1
			//
			this.PictureBox1.Image = (System.Drawing.Image) resources.GetObject("PictureBox1.Image");
			this.PictureBox1.Location = new System.Drawing.Point(3, 3);
			this.PictureBox1.Name = "PictureBox1";
			this.PictureBox1.Size = new System.Drawing.Size(16, 16);
			this.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
			this.PictureBox1.TabIndex = 0;
			this.PictureBox1.TabStop = false;
			//
			//PanelIndent
			//
			this.PanelIndent.Controls.Add(this.LabelLeft);
			this.PanelIndent.Dock = System.Windows.Forms.DockStyle.Left;
			this.PanelIndent.Location = new System.Drawing.Point(0, 0);
			this.PanelIndent.Name = "PanelIndent";
			this.PanelIndent.Size = new System.Drawing.Size(0, 20);
			this.PanelIndent.TabIndex = 0;
			//
			//LabelLeft
			//
			this.LabelLeft.AutoSize = true;
			this.LabelLeft.Location = new System.Drawing.Point(0, 3);
			this.LabelLeft.Name = "LabelLeft";
			this.LabelLeft.Size = new System.Drawing.Size(43, 16);
			this.LabelLeft.TabIndex = 2;
			this.LabelLeft.Text = "Caption";
			this.LabelLeft.Visible = false;
			//
			//BrowseField
			//
			this.Controls.Add(this.PanelBottom);
			this.Controls.Add(this.PanelTop);
			this.Name = "BrowseField";
			this.Size = new System.Drawing.Size(288, 40);
			this.PanelTop.ResumeLayout(false);
			this.PanelBottom.ResumeLayout(false);
			this.PanelPicture.ResumeLayout(false);
			this.PanelIndent.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		#endregion

		#region  Enums 

		public enum CaptionStyles
		{
			/// <summary>
			/// The caption sits in PanelTop above a text box that starts at the left edge.
			/// </summary>
			Top,
			/// <summary>
			/// The caption sits in PanelIndent, to the left of the text box, and PanelTop
			/// collapses.
			/// </summary>
			Left,
			/// <summary>
			/// The caption stays above, and the text box is pushed right by _outdent pixels.
			/// </summary>
			OutDent
		}

		/// <summary>
		/// Chooses which dialog PictureBox1_Click opens and whether FileName and FilenameOnly have
		/// any effect.
		/// </summary>
		public enum BrowseTypes
		{
			File,
			Folder
		}

		#endregion

		//defaults
		private CaptionStyles _captionStyle;
		/// <summary>
		/// Width in pixels given to PanelIndent, used only by DrawOutDentStyle.
		/// </summary>
		private int _outdent;
		private BrowseTypes _BrowseType;
		private bool _FilenameOnly;

		#region  Design Time Properties 

		/// <summary>
		/// The setter writes to both dialogs so either one starts from the same place. The getter
		/// reads only the file dialog, so a folder picked later through FolderBrowserDialog1 does
		/// not show up here.
		/// </summary>
		[ Category("Behavior"), DefaultValue(""), Description("Sets the initial directory for the file or folder browser dialog") ]public string InitialDirectoy {
			get { return OpenFileDialog1.InitialDirectory; }
			set {
				OpenFileDialog1.InitialDirectory = value;
				FolderBrowserDialog1.SelectedPath = value;
			}
		}

		[ Category("Appearance"), Description("Describes where the caption label is positioned relative to the textbox"), DefaultValue(CaptionStyles.Top) ]public CaptionStyles CaptionStyle {
			get { return _captionStyle; }
			set {
				_captionStyle = value;
				// Redrawing in the setter makes the layout change at once, in the designer as well
				// as at run time.
				Redraw();
			}
		}

		[ Category("Appearance"), Description("The text value of the caption label"), DefaultValue("") ]public string Caption {
			get { return LabelTop.Text; }
			set {
				// Both labels always hold the same text, so switching styles needs no copying.
				// Redraw follows because DrawLeftStyle sizes PanelIndent from LabelLeft.Width,
				// which depends on the text.
				LabelTop.Text = value;
				LabelLeft.Text = value;
				Redraw();
			}
		}

		[ Category("Appearance"), Description("The amount of space the label is outdented from the textbox, for Wizard 97 applications."), DefaultValue(20) ]public int OutDent {
			get { return _outdent; }
			set {
				_outdent = value;
				Redraw();
			}
		}

		[ Category("Behavior"), Description("Specifies the type of search to be done, file or folder."), DefaultValue(BrowseTypes.Folder) ]public BrowseTypes BrowseType {
			get { return _BrowseType; }
			// No redraw is needed; the value is read on each picture click.
			set { _BrowseType = value; }
		}

		[ Category("Appearance"), Description("If a path to a file is selected, this returns only the file name."), DefaultValue("") ]public string FileName {
			get {
				if (_BrowseType == BrowseTypes.File) {
					// Takes everything after the last backslash. For "C:\data\a.txt" that is
					// "a.txt". With no backslash, LastIndexOf gives -1, the start index becomes 0,
					// and the whole text is returned.
					return Text.Substring(Text.LastIndexOf("\\") + 1);
				} else {
					return "";
				}
			}
		}

		[ Category("Behavior"), Description("If set to true and in file mode, the text will reflect only the selected filename."), DefaultValue(false) ]public bool FilenameOnly {
			get { return _FilenameOnly; }
			// Changing this does not trim text already shown; trimming happens only on the next
			// text change.
			set { _FilenameOnly = value; }
		}

		#endregion

		#region  TextBox Properties 

		/// <summary>
		/// The properties in this region forward straight to TextBox1, so the inner box is
		/// configured as if it were the control itself.
		/// </summary>
		[ Category("Behavior"), Description("Indicates if all characters should be left alone or converted to uppercase or lowercase."), DefaultValue(CharacterCasing.Normal) ]public CharacterCasing CharacterCasing {
			get { return TextBox1.CharacterCasing; }
			set { TextBox1.CharacterCasing = value; }
		}

		[ Browsable(false), Category("Appearance"), Description("The length of the currently selected text.") ]public int SelectionLength {
			get { return TextBox1.SelectionLength; }
			set { TextBox1.SelectionLength = value; }
		}

		[ Category("Behavior"), Description("Determines if the text can be edited by hand."), DefaultValue(true) ]public bool EditEnabled {
			get { return TextBox1.Enabled; }
			set { TextBox1.Enabled = value; }
		}

		[ Category("Behavior"), Description("Indicates the character to display for password input for single-line edit controls."), DefaultValue("") ]public char PasswordChar {
			get { return TextBox1.PasswordChar; }
			set { TextBox1.PasswordChar = value; }
		}

		[ Category("Appearance"), Description("Indicates, for multi-line edit controls, which scroll bars will be shown for this control."), DefaultValue(ScrollBars.None) ]public ScrollBars ScrollBars {
			get { return TextBox1.ScrollBars; }
			set { TextBox1.ScrollBars = value; }
		}

		/// <summary>
		/// Hides Control.Text, so only calls through a BrowseField reference reach the text box.
		/// Setting it raises Textbox1_TextChanged like any other edit.
		/// </summary>
		[ Browsable(true), Category("Appearance"), Description("The text value of the control."), DefaultValue("") ]public new string Text {
			get { return TextBox1.Text; }
			set { TextBox1.Text = value; }
		}

		[ Category("Appearance"), Description("Indicates how the text should be aligned for edit controls."), DefaultValue(HorizontalAlignment.Left) ]public HorizontalAlignment TextAlign {
			get { return TextBox1.TextAlign; }
			set { TextBox1.TextAlign = value; }
		}

		[ Category("Appearance"), Description("The background color used to display text and graphics in the control.") ]public Color TextBackColor {
			get { return TextBox1.BackColor; }
			set { TextBox1.BackColor = value; }
		}

		[ Category("Appearance"), Description("Indicates whether or not the edit control should have a border."), DefaultValue(BorderStyle.Fixed3D) ]public BorderStyle BorderStyle {
			get { return TextBox1.BorderStyle; }
			set { TextBox1.BorderStyle = value; }
		}

		[ Browsable(false), Category("Behavior"), Description("Indicates if the edit control can undo the previous action."), DefaultValue(true) ]public bool CanUndo {
			get { return TextBox1.CanUndo; }
		}

		[ Category("Appearance"), Description("The foreground color used to display text in the control."), DefaultValue(KnownColor.WindowText) ]public Color TextForeColor {
			get { return TextBox1.ForeColor; }
			set { TextBox1.ForeColor = value; }
		}

		[ Category("Appearance"), Description("The foreground color used to display the caption."), DefaultValue(KnownColor.WindowText) ]public Color CaptionForeColor {
			// The getter reads LabelTop, which always matches LabelLeft because the setter writes
			// both.
			get { return LabelTop.ForeColor; }
			set {
				LabelTop.ForeColor = value;
				LabelLeft.ForeColor = value;
			}
		}

		[ Category("Behavior"), Description("Indicates that the selection should be hidden when the edit control loses focus.") ]public bool HideSelection {
			get { return TextBox1.HideSelection; }
			set { TextBox1.HideSelection = value; }
		}

		[ Category("Behavior"), Description("Specifies the maximum number of characters that can be entered into the edit control."), DefaultValue(32767) ]public int MaxLength {
			get { return TextBox1.MaxLength; }
			set { TextBox1.MaxLength = value; }
		}

		[ Browsable(false), Category("Behavior"), Description("Indicates if the text in the edit control has been modified by the user."), DefaultValue(false) ]public bool Modified {
			get { return TextBox1.Modified; }
			set { TextBox1.Modified = value; }
		}

		[ Category("Behavior"), Description("Controls whether the text in the edit control can be changed or not.") ]public bool ReadOnly {
			get { return TextBox1.ReadOnly; }
			set { TextBox1.ReadOnly = value; }
		}

		[ Browsable(false), Category("Appearance"), Description("The currently selected text."), DefaultValue("") ]public new string SelectedText {
			get { return TextBox1.SelectedText; }
			set {
				// A null value is ignored, and the current selection stays as it is.
				if (value != null)
					TextBox1.SelectedText = value;
			}
		}

		[ Browsable(false), Category("Appearance"), Description("The beginning of the currently selected text."), DefaultValue(0) ]public int SelectionStart {
			get { return TextBox1.SelectionStart; }
			set { TextBox1.SelectionStart = value; }
		}

		[ Browsable(false), Description("The number of characters contained in the text of the control."), DefaultValue(0) ]public int TextLength {
			get { return TextBox1.TextLength; }
		}

		#endregion

		#region  Control Properties 

		/// <summary>
		/// The properties in this region report the inner text box's focus and capture state rather
		/// than the user control's own.
		/// </summary>
		[ Browsable(false), Category("Focus"), Description("Checks if this control can receive the focus."), DefaultValue(true) ]public bool CanFocus {
			get { return TextBox1.CanFocus; }
		}

		[ Browsable(false), Category("Focus"), Description("Checks if this control can be selected."), DefaultValue(true) ]public bool CanSelect {
			get { return TextBox1.CanSelect; }
		}

		[ Browsable(false), Category("Focus"), Description("Determines if this control is currently capturing all mouse input."), DefaultValue(false) ]public bool Capture {
			get { return TextBox1.Capture; }
			set { TextBox1.Capture = value; }
		}

		[ Browsable(false), Description("Determines if this control or one if its children currently has the focus."), DefaultValue(false) ]public bool ContainsFocus {
			get { return TextBox1.ContainsFocus; }
		}

		[ Category("Behavior"), Description("The shortcut menu to display when the user right-clicks the control.") ]public ContextMenu ContextMenu {
			get { return TextBox1.ContextMenu; }
			set { TextBox1.ContextMenu = value; }
		}

		[ Browsable(false), Description("Determines if this control has focus."), DefaultValue(false) ]public new bool Focused {
			get { return TextBox1.Focused; }
		}

		[ Category("Appearance"), Description("The font used to display text in the control.") ]public Font TextFont {
			get { return TextBox1.Font; }
			set { TextBox1.Font = value; }
		}

		[ Category("Appearance"), Description("The font used to display the caption in the control.") ]public Font CaptionFont {
			get { return LabelTop.Font; }
			// Panel sizes are not recomputed here; they change only on the next Redraw, triggered
			// by setting CaptionStyle, Caption or OutDent.
			set {
				LabelTop.Font = value;
				LabelLeft.Font = value;
			}
		}

		#endregion

		#region  Dialog Properties 

		/// <summary>
		/// The file dialog settings below matter only in File mode, and the folder description only
		/// in Folder mode.
		/// </summary>
		[ Category("Appearance"), Description("The title to display in the file dialog."), DefaultValue("") ]public string FileDialogTitle {
			get { return OpenFileDialog1.Title; }
			set { OpenFileDialog1.Title = value; }
		}

		[ Category("Appearance"), Description("The file filter for the file dialog."), DefaultValue("") ]public string FileDialogFilter {
			get { return OpenFileDialog1.Filter; }
			set { OpenFileDialog1.Filter = value; }
		}

		[ Category("Appearance"), Description("The filter index of the filter to use in the file dialog."), DefaultValue(1) ]public int FileDialogFilterIndex {
			get { return OpenFileDialog1.FilterIndex; }
			set { OpenFileDialog1.FilterIndex = value; }
		}

		[ Category("Appearance"), Description("The description displayed above the tree in the folder dialog box."), DefaultValue("") ]public string FolderDialogDescription {
			get { return FolderBrowserDialog1.Description; }
			set { FolderBrowserDialog1.Description = value; }
		}

		#endregion

		#region Events

		#region  Event Declarations 

		public delegate void TextChangedEventHandler(object sender, EventArgs ev);
		/// <summary>
		/// This event is raised from Textbox1_TextChanged with the inner text box as sender, not
		/// this control.
		/// </summary>
		public event TextChangedEventHandler TextChanged;

		#endregion

		#region  Causes/Raises 

		/// <summary>
		/// In File mode with FilenameOnly set, a path containing a backslash is replaced by its
		/// last segment. That assignment re-enters this handler, which finds no backslash and
		/// raises TextChanged. The outer call then raises TextChanged again, so subscribers see the
		/// trimmed name twice and never see the full path.
		/// </summary>
		private void Textbox1_TextChanged(object sender, System.EventArgs e)
		{
			//Raised when the text field is changed.
			if (_BrowseType == BrowseTypes.File & _FilenameOnly & Text.IndexOf("\\") > -1) {
				Text = Text.Substring(Text.LastIndexOf("\\") + 1);
			}
			if (TextChanged != null)
				TextChanged(sender, e);
		}
		#endregion

		#region  Event Handlers 

		/// <summary>
		/// An unknown enum value falls through the switch and leaves the layout unchanged.
		/// </summary>
		private void Redraw()
		{
			switch (_captionStyle) {
				case CaptionStyles.Top:
					DrawTopStyle();
					break;
				case CaptionStyles.Left:
					DrawLeftStyle();
					break;
				case CaptionStyles.OutDent:
					DrawOutDentStyle();
					break;
			}
		}

		private void DrawTopStyle()
		{
			LabelLeft.Visible = false;
			// A zero indent lets the text box start at the left edge under the caption.
			PanelIndent.Width = 0;
			LabelTop.Visible = true;
			PanelTop.Height = LabelTop.Height;
		}

		private void DrawOutDentStyle()
		{
			LabelLeft.Visible = false;
			// LabelTop stays at the left of PanelTop while the text box moves right. With the
			// default of 20, the caption starts 20 pixels left of the text box.
			PanelIndent.Width = _outdent;
			LabelTop.Visible = true;
			PanelTop.Height = LabelTop.Height;
		}

		private void DrawLeftStyle()
		{
			LabelTop.Visible = false;
			// Collapsing PanelTop lets PanelBottom fill the whole height. The indent matches the
			// label's width, so the text box begins right after the caption.
			PanelTop.Height = 0;
			LabelLeft.Visible = true;
			PanelIndent.Width = LabelLeft.Width;
		}

		private void BrowseField_Resize(object sender, System.EventArgs e)
		{
			// When the control is anchored both left and right, the parent manages its width, and
			// the handler leaves both width and height alone.
			if ((Anchor & (AnchorStyles.Left | AnchorStyles.Right)) == (AnchorStyles.Left | AnchorStyles.Right)) {
				return;
			}

			if (_captionStyle == CaptionStyles.Left) {
				//Left Alignment
				if (Width < (LabelLeft.Width + PictureBox1.Width)) {
					// The minimum width keeps the caption and the browse picture visible. Setting
					// Width or Height here raises Resize again, but that second pass finds both
					// values already satisfied and changes nothing.
					Width = LabelLeft.Width + PictureBox1.Width;
				}
				if (Height != (TextBox1.Height + 4)) {
					// The height is fixed rather than just bounded. A 20-pixel text box gives 24.
					Height = TextBox1.Height + 4;
				}
			} else {
				//Top or Outdent Alignment
				if (Width < (LabelTop.Width + PictureBox1.Width)) {
					Width = LabelTop.Width + PictureBox1.Width;
				}
				if (Height != (LabelTop.Height + TextBox1.Height + 4)) {
					// With a 16-pixel label and a 20-pixel text box this gives 40, which matches
					// the designer size.
					Height = LabelTop.Height + TextBox1.Height + 4;
				}
			}
		}

		private void TextBox1_DragEnter(System.Object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Only file-drop data is accepted, so dragged plain text shows the no-drop cursor.
			if (e.Data.GetDataPresent(DataFormats.FileDrop)) {
				e.Effect = DragDropEffects.All;
			} else {
				e.Effect = DragDropEffects.None;
			}
		}

		private void TextBox1_DragDrop(object sender, DragEventArgs e)
		{
			//Returns the location of where item/text was dragged
			string[] strArr = (string[])e.Data.GetData(DataFormats.FileDrop, false);

			// Each dropped path overwrites the previous one and raises TextChanged. Dropping three
			// files fires three changes and leaves the last path shown.
			foreach (string strFilePath in strArr) {
				TextBox1.Text = strFilePath;
			}
		}

		private void PictureBox1_Click(System.Object sender, System.EventArgs e)
		{
			// Any value other than File, including Folder, opens the folder browser. A cancelled
			// dialog leaves the text unchanged. The chosen path goes through TextBox1.Text, so
			// FilenameOnly trimming still applies.
			switch (_BrowseType) {
				case BrowseTypes.File:
					if (OpenFileDialog1.ShowDialog() == DialogResult.OK) {
						TextBox1.Text = OpenFileDialog1.FileName;
					}
					break;
				default:
					if (FolderBrowserDialog1.ShowDialog() == DialogResult.OK) {
						TextBox1.Text = FolderBrowserDialog1.SelectedPath;
					}
					break;
			}
		}
		#endregion

		#endregion

	}
}
