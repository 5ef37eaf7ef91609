using System;
using System.Drawing;
using System.Drawing.Design;
using System.IO;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace Janus.Windows.GridEX.Design
{
	/// <summary>
	/// Edits an image property by loading the image from a file.
	/// </summary>
	public class ImageEditor : UITypeEditor
	{
        /// <summary>
        /// Creates a new instance of the ImageEditor type.
        /// </summary>
		public ImageEditor()
		{
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}
		/// <summary>
		/// Starts the dialog and returns an object that is the value currently
		/// stored in the Type.
		/// </summary>
		/// <param name="context"></param>
		/// <param name="provider"></param>
		/// <param name="value"></param>
		/// <returns></returns>
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value) 
		{
			// Without a context instance and a provider the value is returned unchanged and no
			// dialog opens.
			if ( context != null && context.Instance != null && provider != null ) 
			{
				using (OpenFileDialog dlg = new OpenFileDialog())
				{
				dlg.Filter = "All image Files(*.bmp;*gif;*.jpg;*jpeg;*.png;*.ico;*emf;*wmf)|*.bmp;*gif;*.jpg;*jpeg;*.png;*.ico;*emf;*wmf|Bitmap files (*.bmp;*gif;*.jpg;*jpeg;*.png;*.ico)|*.bmp;*gif;*.jpg;*jpeg;*.png;*.ico|Metafiles(*emf;*wmf)|*emf;*wmf";
				DialogResult result = dlg.ShowDialog();
				if ( result == DialogResult.OK ) 
				{
					FileInfo info = new FileInfo( dlg.FileName );
					// A file that vanished after selection leaves the old value in place.
					if ( info.Exists == true) 
					{
						try 
						{				
							value =  System.Drawing.Bitmap.FromStream(new MemoryStream(File.ReadAllBytes(dlg.FileName)));									
						}
						catch
						{ 
                            // Any load failure, such as an unsupported format, is reported as an
                            // ArgumentException so the property grid rejects the value.
                            throw new ArgumentException();
						}
					}
				}
				}
			}

			return value;
		}
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context) 
		{
			if ( context != null && context.Instance != null )
				return UITypeEditorEditStyle.Modal;
			return base.GetEditStyle (context);
		}
		public override bool GetPaintValueSupported(ITypeDescriptorContext context) 
		{
			if (context != null && context.Instance != null)
			return true;
			return false;
		}
		public override void PaintValue(PaintValueEventArgs e) 
		{			
			if (e.Context != null && e.Context.Instance != null)
			{
				Image image = (Image) e.Value;
				if (image != null) 
				{
					try 
					{
                        // The whole source image is scaled into the preview box.
                        e.Graphics.DrawImage(image, e.Bounds, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel);
					}
					catch {e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds);}
				} 
				else
					e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds);
			}
		}

	}
}
