/*
 * Drives a BrowseField hosted in a shown form through its properties and through protected event
 * methods called by reflection, the way user input would. xUnit builds a new host and field for
 * each test through the constructor and disposes them through Dispose. The tests cover layout per
 * caption style, size limits, the file dialog, file name handling, drag and drop, and the
 * TextChanged event.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;
using BF = BrowseField.BrowseField;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class BrowseFieldTests : IDisposable
{
	readonly Form host = new Form();
	readonly BF field = new BF();

	public BrowseFieldTests()
	{
		field.Caption = "A caption for the field";
		host.Controls.Add(field);
		// Showing the form creates the window handles of the form and the field before any test
		// runs.
		host.Show();
	}

	/// <summary>
	/// Disposing the form also disposes the field, since the field is one of its controls.
	/// </summary>
	public void Dispose() { host.Dispose(); }

	// Raises a protected On... event method of a control, as Windows Forms does on user input.
	static void Raise(Control control, string method, EventArgs e)
	{
		// The method is looked up on Control, but Invoke dispatches virtually, so any override in
		// the given control runs.
		typeof(Control).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, new object[] { e });
	}

	static DragEventArgs Drag(IDataObject data)
	{
		// The allowed effects are All and the starting Effect is None, so a handler that does not
		// set Effect leaves it at None.
		return new DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None);
	}

	[Fact]
	public void EachCaptionStyleLaysTheControlOut()
	{
		field.CaptionStyle = BF.CaptionStyles.Left;
		Assert.False(field.LabelTop.Visible);
		Assert.True(field.LabelLeft.Visible);
		Assert.Equal(0, field.PanelTop.Height);
		// With the caption on the left, the indent equals the width of the left label and the top
		// panel collapses to zero height.
		Assert.Equal(field.LabelLeft.Width, field.PanelIndent.Width);

		field.OutDent = 35;
		field.CaptionStyle = BF.CaptionStyles.OutDent;
		Assert.True(field.LabelTop.Visible);
		Assert.False(field.LabelLeft.Visible);
		Assert.Equal(field.LabelTop.Height, field.PanelTop.Height);
		Assert.Equal(35, field.PanelIndent.Width);

		field.CaptionStyle = BF.CaptionStyles.Top;
		Assert.True(field.LabelTop.Visible);
		Assert.Equal(field.LabelTop.Height, field.PanelTop.Height);
		Assert.Equal(0, field.PanelIndent.Width);
	}

	[Fact]
	public void ResizeKeepsTheMinimumSizeUnlessAnchoredLeftAndRight()
	{
		field.CaptionStyle = BF.CaptionStyles.Left;
		field.Size = new System.Drawing.Size(1, 100);
		// A width of 1 is below the minimum, so the field grows to the label width plus the
		// picture box width. Its height becomes the text box height plus 4.
		Assert.Equal(field.LabelLeft.Width + field.PictureBox1.Width, field.Width);
		Assert.Equal(field.TextBox1.Height + 4, field.Height);

		field.CaptionStyle = BF.CaptionStyles.Top;
		field.Size = new System.Drawing.Size(1, 1);
		Assert.Equal(field.LabelTop.Width + field.PictureBox1.Width, field.Width);
		Assert.Equal(field.LabelTop.Height + field.TextBox1.Height + 4, field.Height);

		// Anchored left and right, the host sets the width: the control keeps any size.
		BF anchored = new BF { Anchor = AnchorStyles.Left | AnchorStyles.Right };
		anchored.Size = new System.Drawing.Size(1, 1);
		Assert.Equal(new System.Drawing.Size(1, 1), anchored.Size);
	}

	[Fact]
	public void PictureClickOpensTheFileDialogWithItsTitle()
	{
		field.BrowseType = BF.BrowseTypes.File;
		field.FileDialogTitle = "Locate the zip file";
		field.Text = "before";
		string seen = null;
		// The click opens a modal dialog that blocks this thread, but the timer still ticks inside
		// the dialog's message loop. The tick finds the dialog, records its title and closes it,
		// so Text keeps "before".
		Timer timer = new Timer { Interval = 300 };
		timer.Tick += delegate {
			Form dialog = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal);
			if (dialog != null) { timer.Stop(); seen = dialog.Text; dialog.Close(); }
		};
		timer.Start();
		Raise(field.PictureBox1, "OnClick", EventArgs.Empty);
		Assert.Equal("Locate the zip file", seen);
		Assert.Equal("before", field.Text);
	}

	[Fact]
	public void FilenameOnlyAndFileNameKeepTheNameInFileModeOnly()
	{
		field.BrowseType = BF.BrowseTypes.File;
		// The designer keeps a value that differs from the one a new field has.
		Assert.True(System.ComponentModel.TypeDescriptor.GetProperties(field)["BrowseType"].ShouldSerializeValue(field));
		field.Text = @"C:\Downloads\package.zip";
		Assert.Equal("package.zip", field.FileName);
		field.FilenameOnly = true;
		field.Text = @"C:\Downloads\other.zip";
		Assert.Equal("other.zip", field.Text);

		field.BrowseType = BF.BrowseTypes.Folder;
		field.Text = @"C:\DotNetNuke\";
		Assert.Equal(@"C:\DotNetNuke\", field.Text);
		// In folder mode FileName is empty even when Text holds a path.
		Assert.Equal("", field.FileName);
	}

	[Fact]
	public void DroppedFilesPutThePathIntoTheTextAndOtherDataIsRefused()
	{
		DragEventArgs text = Drag(new DataObject(DataFormats.Text, "not a file"));
		Raise(field.TextBox1, "OnDragEnter", text);
		// Plain text is refused, so Effect stays at its starting value.
		Assert.Equal(DragDropEffects.None, text.Effect);

		DragEventArgs files = Drag(new DataObject(DataFormats.FileDrop, new[] { "/tmp/package.zip" }));
		Raise(field.TextBox1, "OnDragEnter", files);
		Assert.Equal(DragDropEffects.All, files.Effect);
		Raise(field.TextBox1, "OnDragDrop", files);
		Assert.Equal("/tmp/package.zip", field.Text);
	}

	[Fact]
	public void TextChangedReachesTheHost()
	{
		int raised = 0;
		field.TextChanged += delegate { raised++; };
		field.Text = "typed";
		// A single assignment raises the event exactly once.
		Assert.Equal(1, raised);
	}
}
