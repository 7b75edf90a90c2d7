using System;
using System.Drawing;
using System.Windows.Forms;

namespace BrowseFieldExample
{
	// One small form with two BrowseFields: a file field with its caption on the left,
	// and a folder field with its caption above and the text box outdented.
	static class Program
	{
		[STAThread]
		static void Main()
		{
			Form form = new Form();
			form.Text = "BrowseField example";
			form.ClientSize = new Size(420, 120);

			BrowseField.BrowseField file = new BrowseField.BrowseField();
			file.Caption = "Zip file:";
			file.CaptionStyle = BrowseField.BrowseField.CaptionStyles.Left;
			file.BrowseType = BrowseField.BrowseField.BrowseTypes.File;
			file.FilenameOnly = true;
			file.FileDialogTitle = "Choose a zip file";
			file.FileDialogFilter = "Zip files (*.zip)|*.zip|All files (*.*)|*.*";
			file.SetBounds(12, 12, 396, 24);

			BrowseField.BrowseField folder = new BrowseField.BrowseField();
			folder.Caption = "Install folder";
			folder.CaptionStyle = BrowseField.BrowseField.CaptionStyles.OutDent;
			folder.BrowseType = BrowseField.BrowseField.BrowseTypes.Folder;
			folder.FolderDialogDescription = "Choose the install folder";
			folder.SetBounds(12, 56, 396, 40);

			form.Controls.Add(file);
			form.Controls.Add(folder);
			Application.Run(form);
		}
	}
}
