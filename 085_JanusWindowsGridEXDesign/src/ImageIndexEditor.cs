/*
 * Shows a drop-down of the images in the image list of the grid that owns the edited column,
 * table, column set or grid, and returns the chosen index or key. EditValue picks integer or key
 * mode, fills an owner-drawn ListBox through SetEditorProps or SetEditorPropsKey, and opens it
 * through the editor service. The fields edSvc, imageList, defaultImage and useImageKeys are
 * shared with the mouse and drawing handlers, so they are set before the drop-down is shown.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;

namespace Janus.Windows.GridEX.Design
{
	/// <summary>
	/// Edits an image index or image key by picking it from the grid's image list.
	/// </summary>
	[Browsable(false)]
	[EditorBrowsable(EditorBrowsableState.Advanced)]
	public class ImageIndexEditor : UITypeEditor
	{
		/// <summary>
		/// Kept so that listBox_MouseUp can close the drop-down opened by EditValue.
		/// </summary>
		System.Windows.Forms.Design.IWindowsFormsEditorService edSvc=null;
		ImageList imageList=null;
		Image defaultImage =null;
		/// <summary>
		/// True when the edited value is a string key; listBox_DrawItem and DrawItem use it to read
		/// item values as keys and to label items by key.
		/// </summary>
		bool useImageKeys=false;
        
		public ImageIndexEditor() : base()
		{
		}

		/// <summary>
		/// Integer mode: an optional -2 "(Default)" entry appears only when a default image is
		/// passed, then -1 "(none)", then one entry per image. With a default image and three
		/// images the values are -2, -1, 0, 1, 2, so imageIndex 1 selects entry 3.
		/// </summary>
		private void SetEditorProps(GridEX grid,int imageIndex,Image defaultImage,ListBox editor)
		{
			editor.DrawItem+=new DrawItemEventHandler(listBox_DrawItem);
			editor.DrawMode=DrawMode.OwnerDrawFixed;
			// DrawItem insets the image box one pixel from the top and bottom, so the extra 4
			// pixels leave room around the text height.
			editor.ItemHeight=(int)editor.Font.GetHeight()+4;			
			int selectedIndex=-1;
			
			this.defaultImage=defaultImage;			
			imageList=DesignHelper.GetImageList(grid);			
			editor.DisplayMember="Text";
			if (defaultImage!=null)
				editor.Items.Add( new GridEXValueListItem(-2,"(Default)"));
			editor.Items.Add(new GridEXValueListItem(-1,"(none)"));
			// "(none)" was just added, so Count-1 is its position.
			if (imageIndex==-1)
				selectedIndex=editor.Items.Count-1;
			if (imageList!=null)
			{
				for (int i=0;i<imageList.Images.Count;i++)
				{
					editor.Items.Add(new GridEXValueListItem(i,"Image[" +i +"]"));
					if (i==imageIndex)
						selectedIndex=editor.Items.Count-1;
				}
			}
			// A current index not found in the list, or -2 when it is listed, selects
			// the first entry; for example with a default image and index -2, entry 0 is
			// "(Default)".
			if (selectedIndex==-1)
				editor.SelectedIndex=0;
			else
				editor.SelectedIndex=selectedIndex;

			editor.BorderStyle=BorderStyle.None;
		}
		/// <summary>
		/// Key mode: "(none)" carries an empty-string value, and keys match ignoring case, so
		/// "Save" selects a stored key "save". An unmatched key selects "(none)" at entry 0.
		/// </summary>
		private void SetEditorPropsKey(GridEX grid,string imageKey,ListBox editor) 
		{
			editor.DrawItem+=new DrawItemEventHandler(listBox_DrawItem);
			editor.DrawMode=DrawMode.OwnerDrawFixed;
			editor.ItemHeight=(int)editor.Font.GetHeight()+4;			
			int selectedIndex=-1;
			
			imageList=DesignHelper.GetImageList(grid);			
			editor.DisplayMember="Text";
			editor.Items.Clear();
			editor.Items.Add(new GridEXValueListItem("","(none)"));
			if (imageList!=null)
			{
				for (int i=0;i<imageList.Images.Keys.Count;i++)
				{
					string key=imageList.Images.Keys[i];
					editor.Items.Add(new GridEXValueListItem(key,key));
					if (String.Compare(key,imageKey,true)==0)
						selectedIndex=editor.Items.Count-1;
				}
			}
			if (selectedIndex==-1)
				editor.SelectedIndex=0;
			else
				editor.SelectedIndex=selectedIndex;

			editor.BorderStyle=BorderStyle.None;			
		}


		public override object EditValue(ITypeDescriptorContext context, 
			IServiceProvider provider, object value) 
		{
			if ( context != null && context.Instance != null && provider != null)
			{ 
				edSvc=(IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if (edSvc!=null)
				{	
					GridEX grid=null;
					object owner=context.Instance;
					// For an ICustomTypeDescriptor instance the real owner of the property is
					// asked for. Owners of any type not listed raise InvalidOperationException,
					// and a column set with no table leaves grid null.
					if (context.Instance is ICustomTypeDescriptor)
						owner=((ICustomTypeDescriptor)context.Instance).GetPropertyOwner(context.PropertyDescriptor);
					if (owner is GridEXColumn)
						grid=((GridEXColumn)owner).GridEX;
					else if (owner is GridEXTable)
						grid=((GridEXTable)owner).GridEX;
					else if (owner is GridEXColumnSet)
					{
						GridEXTable table=((GridEXColumnSet)owner).Table;
						if (table!=null)
							grid=table.GridEX;
					}
					else if (owner is GridEX)
						grid=(GridEX)owner;
					else 
						throw new InvalidOperationException();

					ListBox listBox=new ListBox();
					listBox.MouseUp+=new MouseEventHandler(listBox_MouseUp);
                    System.Drawing.Image errorImg = null;
                    // Only the ErrorImageIndex property gets a default entry, drawn from
                    // DesignHelper.ErrorImage with magenta made transparent.
                    if (context.PropertyDescriptor.Name == "ErrorImageIndex")
                    {
                        System.Drawing.Bitmap bmp = DesignHelper.ErrorImage;
                        bmp.MakeTransparent(System.Drawing.Color.Magenta);
                        errorImg = bmp;
                    }

					useImageKeys=false;
					// The type of the current value decides the mode: an int gives the index list,
					// and anything else is read as a string key.
					if (value is int)
						SetEditorProps(grid,(int)value,errorImg,listBox);
					else 
					{
						SetEditorPropsKey(grid,(string)value,listBox);
						useImageKeys=true;
					}
					// DropDownControl returns once the drop-down closes; a mouse-up in the list
					// closes it, so the item selected then becomes the new value.
					edSvc.DropDownControl(listBox);	
					value=((GridEXValueListItem)listBox.SelectedItem).Value;
					listBox.Dispose();
				}// if
			}
			return value;
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context) 
		{
			if ( context != null && context.Instance != null )
				return UITypeEditorEditStyle.DropDown;
			return base.GetEditStyle (context);
		}

		private void listBox_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if (edSvc!=null)
				edSvc.CloseDropDown();
		}
		/// <summary>
		/// Reports painting support only when the instance reaches a grid: a column or table with a
		/// GridEX, a column set whose table has one, or a grid itself.
		/// </summary>
		public override bool GetPaintValueSupported(ITypeDescriptorContext context) 
		{
			if (context != null) 
				if (context.Instance is GridEXColumn)
				{
					if (((GridEXColumn)context.Instance).GridEX!=null)
						return true;
				}
				else if (context.Instance is GridEXTable)
				{
					if (((GridEXTable)context.Instance).GridEX!=null)
						return true;
				}
				else if (context.Instance is GridEXColumnSet)
				{
					GridEXTable table=((GridEXColumnSet)context.Instance).Table;
					if (table!=null && table.GridEX!=null)
						return true;
				}
				else if (context.Instance is GridEX)
					return true;

			return false;
		}

		public override void PaintValue(PaintValueEventArgs e) 
		{
			if (e.Context != null && e.Context.Instance != null)
			{
				GridEX grid=null;
				if (e.Context.Instance is GridEXColumn)
				{
					GridEXColumn column =(GridEXColumn)e.Context.Instance;
					grid=column.GridEX;
				}
				else if (e.Context.Instance is GridEXTable)
					grid=((GridEXTable)e.Context.Instance).GridEX;				
				else if (e.Context.Instance is GridEXColumnSet)
				{
					GridEXTable table=((GridEXColumnSet)e.Context.Instance).Table;
					if (table!=null)
						grid=table.GridEX;
				}
				else if (e.Context.Instance is GridEX)
					grid=(GridEX)e.Context.Instance;
				if (grid==null)
					return;
				// The background is filled first, so a value with no matching image leaves an
				// empty box.
				e.Graphics.FillRectangle(SystemBrushes.Window,e.Bounds);	

				ImageList imagelist=DesignHelper.GetImageList(grid);
				int imageIndex=-1;
				if (e.Value is int)
					imageIndex=(int)e.Value;
				else if (e.Value is string && imagelist!=null && imagelist.Images.ContainsKey((string)e.Value))
					imageIndex=imagelist.Images.IndexOfKey((string)e.Value);

				// With an image list, the index is taken again from the value: a key goes through
				// IndexOfKey and an int is used directly. Only indexes inside the list are drawn,
				// so -1 and -2 draw nothing here.
				if (imagelist !=null)
				{
					if (e.Value is string)
						imageIndex=imagelist.Images.IndexOfKey((string)e.Value);
					else
						imageIndex=(int)e.Value;
					if (imageIndex>=0 && imageIndex<imagelist.Images.Count)
						e.Graphics.DrawImage(imagelist.Images[imageIndex],e.Bounds,0,0,imagelist.ImageSize.Width,imagelist.ImageSize.Height,GraphicsUnit.Pixel);
				}
				// -2 is the default marker and draws the error image instead.
				if (imageIndex == -2)
                {
                    System.Drawing.Bitmap bmp = DesignHelper.ErrorImage;
                    bmp.MakeTransparent(System.Drawing.Color.Magenta);
                    Image errorImage = bmp;

                    if (errorImage != null)
						e.Graphics.DrawImage(errorImage,e.Bounds,0,0,errorImage.Width,errorImage.Height,GraphicsUnit.Pixel);				

                }

			}
		}

		/// <summary>
		/// Draws an 18-pixel-wide framed box at the left of the item and puts the image into the
		/// rectangle returned by EditBoxImageIndexEditor.DrawRectangle. For -2 the first 16 by 16
		/// pixels of defaultImage are used. The label is drawn to the right of the box.
		/// </summary>
		private void DrawItem(Graphics g,Rectangle bounds,int imageIndex,Color foreColor,ImageList imageList)
		{
			Rectangle rect=new Rectangle(bounds.Left+1,bounds.Top+1,18,bounds.Height-2);
			rect=EditBoxImageIndexEditor.DrawRectangle(g,SystemPens.WindowFrame,rect);
			g.FillRectangle(SystemBrushes.Window,rect);


			string text="";
			if (imageIndex==-2)
			{				
				g.DrawImage(defaultImage,rect,0,0,16,16,GraphicsUnit.Pixel);
				text="(default)";
			}
			else if (imageIndex==-1)
				text="(none)";
			else
			{
				g.DrawImage(imageList.Images[imageIndex],rect,0,0,imageList.ImageSize.Width,imageList.ImageSize.Height,GraphicsUnit.Pixel);
				if (useImageKeys)
					text=imageList.Images.Keys[imageIndex];
				else 
					text="Image[" +imageIndex+"]";
			}
			if (text.Length>0)
			{							
				// A font is made for each item and disposed once its text is drawn.
				Font font=new Font("Tahoma",8);					
				rect=new Rectangle(rect.Right+1,bounds.Top,bounds.Width-rect.Width-2,bounds.Height);
				TextRenderer.DrawText(g,text,font,rect,foreColor,TextFormatFlags.SingleLine|TextFormatFlags.VerticalCenter);
				font.Dispose();
			}
		}


		/// <summary>
		/// An index of -1 gets only the background. In key mode, the value of each entry is turned
		/// back into a position through IndexOfKey; without an image list the index stays -1 and
		/// the entry is drawn as "(none)".
		/// </summary>
		private void listBox_DrawItem(object sender, DrawItemEventArgs e)
		{
			e.DrawBackground();
			if (e.Index!=-1)
			{
				GridEXValueListItem item=(GridEXValueListItem)((ListBox)sender).Items[e.Index];
				int imageIndex=-1;
				if(useImageKeys)
				{
					if (imageList!=null)
						imageIndex=imageList.Images.IndexOfKey((string)item.Value);					
				}
				else 
					imageIndex=(int)item.Value;

				DrawItem(e.Graphics,e.Bounds,imageIndex,e.ForeColor,imageList);				
			}
		}
	}
}
