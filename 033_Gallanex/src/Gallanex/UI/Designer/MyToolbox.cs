/*
 * A ListBox subclass that serves as an owner-drawn toolbox for a form designer. One of three
 * Add…Items methods clears the list, inserts a "<Pointer>" entry, then fills it with ToolboxItem
 * objects. The items are chosen by ToolboxType or built from an entity's field descriptors, and
 * carry string properties such as ACTField, EntityName, LinkedTable and Tag. DrawItem paints each
 * row's bitmap and display name. The mouse and key handlers either hand the selected item to the
 * root designer through IToolboxUser.ToolPicked or start a drag, and a mouse press also copies an
 * item property onto the root form's Tag. DesignerHost must be set before items are picked and
 * before AddToolboxItemsACTFields runs, because both read the host's root component or container.
 */
namespace Gallanex.UI.Designer
{
	using System;
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.Data;
	using System.Diagnostics;
	using System.Drawing;
	using System.Drawing.Design;
	using System.Drawing.Drawing2D;
	using System.Drawing.Printing;
	using System.Globalization;
	using System.Windows.Forms;
	using System.Windows.Forms.Design;
	using Gallanex.Common.Classes;
	using Gallanex.Common.Classes.CustomControls;
	using Gallanex.Common.Utilities;
	using Act.Framework;
	using Act.Framework.MutableEntities;
	using Act.Framework.Database;
	using Act.Framework.CustomEntities;
	using Act.Framework.Configuration;
	using Gallanex.UI.Designer.Properties;

	/// <summary>
	/// The items are System.Drawing.Design.ToolboxItem objects rather than strings, so painting,
	/// picking and sorting all work through ToolboxItem members and ToString.
	/// </summary>
	internal class MyToolbox : ListBox
	{
		/// <summary>
		/// Used only to find the assembly file whose name and file version are passed to
		/// LogError.Write in the error paths.
		/// </summary>
		private Gallanex.Common.Classes.AssemblyInfo assemblyinfo = new Gallanex.Common.Classes.AssemblyInfo();
		/// <summary>
		/// Placeholder entry that each Add…Items method adds first. It is created with no component
		/// type and a blank 16x16 bitmap, so DrawItem has an image to measure. The mouse handler
		/// does not pick or drag an item at index 0.
		/// </summary>
		private System.Drawing.Design.ToolboxItem pointer;
		/// <summary>
		/// Set only by AddToolboxItemsACTFields and read by RefreshToolboxItemsACTFields. Both stay
		/// null until that method has run once. The same-named parameters of the Add methods hide
		/// these fields inside those methods.
		/// </summary>
		Act.Framework.ActFramework HostFramework;
		string entityname;

		/// <summary>
		/// The owner must assign this. The mouse handler reads its root component and GetService,
		/// the Return key reads its root designer, and AddToolboxItemsACTFields and the surface
		/// checks enumerate its Container.Components. While it is null, each of those paths raises
		/// an exception.
		/// </summary>
		public System.ComponentModel.Design.IDesignerHost DesignerHost
		{
			get { return m_designerHost; }
			set { m_designerHost = value; }
		}

		/// <summary>
		/// Selects which fixed set AddToolboxItems loads. When it is ACTAvailableFieldToolTypes, a
		/// double-clicked item is also removed from the list after being picked.
		/// </summary>
		public ToolboxType ToolboxType
		{
			get { return m_toolboxtype; }
			set { m_toolboxtype = value; }
		}

		/// <summary>
		/// Backing fields. The toolbox type starts as dataToolTypes until the owner assigns another
		/// value.
		/// </summary>
		private System.ComponentModel.Design.IDesignerHost m_designerHost = null;
		private Gallanex.UI.Designer.ToolboxType m_toolboxtype = ToolboxType.dataToolTypes;




		/// <summary>
		/// Applies the drawing properties before attaching the handlers. The catch rethrows with a
		/// bare throw, which keeps the original stack trace, so a construction failure reaches the
		/// caller unchanged.
		/// </summary>
		public MyToolbox()
		{
			try
			{
				// Set the listbox properties...
				this.SetDefaultProperties();

				// Add event handlers for the toolbox...
				this.AddEventHandlers();
			
			} 
			catch (Exception) 
			{
				throw;
			} // try
		} // MyToolbox


		/// <summary>
		/// OwnerDrawFixed gives every row the same ItemHeight and routes all painting through the
		/// DrawItem handler. 16 pixels matches the 16x16 pointer bitmap.
		/// </summary>
		private void SetDefaultProperties()
		{
			DrawMode		= DrawMode.OwnerDrawFixed;
			SelectionMode	= SelectionMode.One;
			ItemHeight		= 16;		
		} // SetDefaultProperties


		/// <summary>
		/// Key, mouse and draw events all come from this list, so each handler's sender is this
		/// same instance.
		/// </summary>
		private void AddEventHandlers()
		{
			this.KeyDown	+= new KeyEventHandler(this.list_KeyDown);
			this.MouseDown	+= new MouseEventHandler(this.list_MouseDown);			
			DrawItem		+= new DrawItemEventHandler(this.list_DrawItem);
		} // AddEventHandlers


		/// <summary>
		/// Paints one row. The selected row gets a LightSlateGray fill. The bitmap is drawn at its
		/// own size, centred vertically, and the display name starts 5 pixels to its right. Any
		/// exception, for example when the list is empty and e.Index is -1, or when an item is not
		/// a ToolboxItem, is caught and discarded, and the row is left as it is.
		/// </summary>
		private void list_DrawItem(object sender, DrawItemEventArgs e)
		{
			
			try 
			{
				ListBox theListBox = sender as ListBox;
			
				if (theListBox == null)
					return;

				// The highlight follows this.SelectedIndex. Other rows are drawn over whatever
				// background the row already has.
				if (this.SelectedIndex == e.Index)
				{
					e.Graphics.FillRectangle(Brushes.LightSlateGray, e.Bounds);
				} // if
				
				// The as-cast gives null for a non-ToolboxItem entry, and the following Bitmap
				// access then throws into the catch below.
				ToolboxItem tbItem = theListBox.Items[e.Index] as ToolboxItem;

				// bitmap
				Rectangle imageBounds = 
					new Rectangle(e.Bounds.Location.X, 
								  e.Bounds.Location.Y+e.Bounds.Height/2 - tbItem.Bitmap.Height/2, 
								  tbItem.Bitmap.Width,
								  tbItem.Bitmap.Height);

				//name
				Rectangle textBounds = 
					new Rectangle(e.Bounds.Location.X + imageBounds.Width + 5, 
								  e.Bounds.Location.Y,
								  e.Bounds.Width - imageBounds.Width,
								  e.Bounds.Height);

				// Both objects are created and disposed on every paint. GraphicsUnit.World makes
				// the font 12 units tall in the graphics' world coordinates rather than 12 points.
				using (StringFormat sf = new StringFormat())
				using (Font font = new Font("Verdana", 12F, FontStyle.Regular, GraphicsUnit.World))
				{
				// Center places the text vertically in the middle of the row, and Near keeps it
				// left-aligned next to the bitmap.
				sf.LineAlignment = StringAlignment.Center;
				sf.Alignment = StringAlignment.Near;

				e.Graphics.DrawImage(tbItem.Bitmap, imageBounds);
				e.Graphics.DrawString(tbItem.DisplayName, 
									  font, 
									  Brushes.Black, 
									  textBounds, 
									  sf);
				}

			} 
			catch (Exception ex) 
			{
				// The exception text is stored in a local and then dropped, so drawing failures
				// are not reported anywhere.
				string s = ex.ToString();
			}		
		} // DrawItem
		

		/// <summary>
		/// Handles a press on the list in three steps. It first writes a value derived from the
		/// selected item onto the root form's Tag. Then, unless the pointer at index 0 is selected,
		/// a double-click hands the item to the root designer and a single click starts a copy drag
		/// of the item under the cursor. Every exception in this handler is swallowed by the outer
		/// catch.
		/// </summary>
		private void list_MouseDown(object sender, MouseEventArgs e)
		{
			try 
			{
				ListBox theListBox = sender as ListBox;
				Rectangle selectedRect = theListBox.GetItemRectangle(0);
				// SelectedIndex is -1 when nothing is selected, and GetItemRectangle then throws.
				// The inner catch keeps the rectangle of item 0 in that case.
				try 
				{
					selectedRect = theListBox.GetItemRectangle(this.SelectedIndex);
				} 
				catch (Exception ex) 
				{
					string a = ex.ToString();
				} // try

				// Invalidating the whole list repaints the highlight for whatever SelectedIndex
				// now is.
				this.Invalidate();			
				((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = ((ToolboxItem)theListBox.Items[this.SelectedIndex]).Properties["ACTField"];
				
				// The Tag assignment just above copies the selected item's ACTField property. The
				// checks below compare the item's full type name and overwrite Tag for particular
				// control types. For example, an AttachedToTextOpportunity item leaves Tag as
				// "Opportunities". The names are distinct, so at most one of these checks matches.
				if (((ToolboxItem)theListBox.Items[this.SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.AttachedToTextOpportunity")
				{
					((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = "Opportunities";
				} // if

				if (((ToolboxItem)theListBox.Items[this.SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.AttachedToTextGroup")
				{
					((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = "Groups";
				} // if
				
				if (((ToolboxItem)theListBox.Items[this.SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.AttachedToTextCompany")
				{
					((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = "Companies";
				} // if
				
				if (((ToolboxItem)theListBox.Items[this.SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.AttachedToTextContact")
				{
					((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = "Contacts";
				} // if
				
				// For custom-table items, Tag receives the ACTCustomTable property, which
				// AddToolboxItemsCustomControls sets to the raw custom entity name.
				if (((ToolboxItem)theListBox.Items[this.SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.AttachedToCustomTable")
				{
					((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = ((ToolboxItem)theListBox.Items[this.SelectedIndex]).Properties["ACTCustomTable"];
				} // if
				
				// For picklist-from-custom-table items, Tag receives the LinkedTable property,
				// which AddToolboxItems sets to the custom entity name.
				if (((ToolboxItem)theListBox.Items[this.SelectedIndex]).TypeName == "Gallanex.Common.Classes.CustomControls.LinkCustomTableFields")
				{
					((Form)((MyToolbox)sender).DesignerHost.RootComponent).Tag = ((ToolboxItem)theListBox.Items[this.SelectedIndex]).Properties["LinkedTable"];
				} // if

				// Index 0 is the pointer, so pressing it does nothing beyond the Tag update above.
				if (this.SelectedIndex != 0)
				{
					// Clicks reports 2 for the second press of a double-click, so only that press
					// picks the tool. A first press falls into the drag branch below.
					if (e.Clicks == 2)
					{
						// The host is asked for its own IDesignerHost service, and that host's
						// root designer is used. Only a root designer that implements IToolboxUser
						// can accept a picked tool; otherwise nothing happens.
						IDesignerHost designerHost = (IDesignerHost)DesignerHost.GetService(typeof(IDesignerHost));
						IToolboxUser tbu = designerHost.GetDesigner(designerHost.RootComponent) as IToolboxUser;

						if (tbu != null)				
						{
							// tIDH is overwritten on the next line. The item actually handed to
							// ToolPicked is the selected list entry.
							ToolboxItem tIDH = new ToolboxItem(typeof(TextBoxGallanex));
							tIDH = (ToolboxItem)theListBox.Items[this.SelectedIndex];					
							tbu.ToolPicked((ToolboxItem)theListBox.Items[this.SelectedIndex]);
							// In the available-fields toolbox a picked field is removed so it is
							// offered only once, and the selection stays at the same index or
							// moves to the new last item. Example: with items 0..4, removing index
							// 4 leaves Count 4, so 4 > 3 and index 3 is selected. Removing index 2
							// selects index 2, the item that moved up.
							if (this.ToolboxType == ToolboxType.ACTAvailableFieldToolTypes)
							{
								int idh = this.SelectedIndex;
								theListBox.Items.RemoveAt(this.SelectedIndex);
								if (idh > theListBox.Items.Count - 1)
								{
									theListBox.SelectedIndex = theListBox.Items.Count - 1;
								} 
								else
								{
									theListBox.SelectedIndex = idh;
								}	// if
							} // if
						} // if
					} // if
					else
						if (e.Clicks < 2)
					{
						{
							try 
							{
								// determine if there is an item at e.X and e.Y
								int idx = theListBox.IndexFromPoint(e.X, e.Y);

								if (idx != -1)
								{
									theListBox.DoDragDrop(theListBox.Items[idx], DragDropEffects.Copy);
								} // if
							} 							
							catch (Exception ex) 
							{
								// Drag failures are logged with the message and the assembly's
								// file name and version, instead of being swallowed like the other
								// errors here.
								LogError.Write(ex, ex.Message, FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileName, FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileVersion.ToString());
						
							} //try
						} // if
					} // if
				} // if
			} 
			catch (Exception ex) 
			{
				// Covers the rest of the handler, such as a null DesignerHost or a cast of a
				// missing selection. The exception is kept only in a local.
				string a = ex.ToString();
			} // try
		} // list_MouseDown
		

		/// <summary>
		/// Handles keys by hand. Up and Down move the selection and mark the key handled so the
		/// ListBox's own arrow handling does not move it a second time. Return picks the selected
		/// item. Every other key falls to the default branch. Exceptions are logged rather than
		/// swallowed.
		/// </summary>
		private void list_KeyDown(object sender, KeyEventArgs e)
		{
			try 
			{
				ListBox theListBox = sender as ListBox;
				Rectangle selectedRect = theListBox.GetItemRectangle(0);
				
				try 
				{
					selectedRect = theListBox.GetItemRectangle(this.SelectedIndex);
				} 
				catch (Exception ex) 
				{
					string a = ex.ToString();
				} // try
				
				switch (e.KeyCode)
				{
					case Keys.Up:
						// Moves up only above index 0. From 3 to 2, both the old rectangle (row 3)
						// and the new one (row 2) are invalidated so both rows repaint with the
						// correct highlight.
						if (this.SelectedIndex > 0) 
						{
							e.Handled = true;
							// this and theListBox are the same instance here, so the next line
							// assigns the value SelectedIndex already holds.
							this.SelectedIndex--;
							theListBox.SelectedIndex = this.SelectedIndex;
							theListBox.Invalidate(selectedRect);
							theListBox.Invalidate(theListBox.GetItemRectangle(this.SelectedIndex));
						} // if
						break;
					
					case Keys.Down:     
						// Moves down only while a next item exists. On the last item the key is
						// left unhandled and nothing changes.
						if (this.SelectedIndex + 1 < theListBox.Items.Count) 
						{
							e.Handled = true;
							this.SelectedIndex++;
							theListBox.SelectedIndex = this.SelectedIndex;
							theListBox.Invalidate(selectedRect);
							theListBox.Invalidate(theListBox.GetItemRectangle(this.SelectedIndex));
						} // if
						break;  
					
					case Keys.Return:
						// A null DesignerHost is logged but execution continues. The next line
						// then throws, and the outer catch logs that exception too.
						if (DesignerHost == null)
							LogError.Write(new Exception("IDH = Null"), "idh Null", FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileName, FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileVersion.ToString());
							                                           
						// Unlike the double-click path, the root designer is taken from
						// DesignerHost directly without a GetService lookup.
						IToolboxUser tbu = DesignerHost.GetDesigner(DesignerHost.RootComponent) as IToolboxUser;
						if (tbu != null)
						{					
							// There is no index-0 test on this path, so Return with the pointer
							// selected passes the pointer item to ToolPicked.
							tbu.ToolPicked((ToolboxItem)theListBox.Items[this.SelectedIndex]);
							theListBox.Invalidate(selectedRect);
							theListBox.Invalidate(theListBox.GetItemRectangle(this.SelectedIndex));
						} // if
						break; 

					// Right and every unlisted key reach the default branch, which writes a
					// console message and leaves e.Handled false, so normal key processing
					// continues.
					case Keys.Right:
					default:
						Console.WriteLine("Error: Not able to add");
						break;
				}
			} 
			catch (Exception ex) 
			{
				// Errors from any key are logged with the assembly file name and file version.
				LogError.Write(ex, ex.Message, FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileName, FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileVersion.ToString());
						
			} // try
		} // list_KeyDown


		/// <summary>
		/// Rebuilds the list for the current ToolboxType: the pointer first, then a fixed set of
		/// items in insertion order, with no Sort. The none, ACTAvailableFieldToolTypes and
		/// CodeSnippets cases leave only the pointer. HostFramework is read only in the
		/// SpecializedControls case, so other types accept a null framework. entityname is copied
		/// into the EntityName property of most custom items.
		/// </summary>
		public void AddToolboxItems(ActFramework HostFramework, string entityname)
		{
			Items.Clear();
			
			// A ToolboxItem built without a type carries no component, and the blank 16x16 bitmap
			// lets DrawItem lay it out like the others.
			pointer = new ToolboxItem();
			pointer.DisplayName = "<Pointer>";
			pointer.Bitmap = new Bitmap(16, 16);
			Items.Add(pointer);
		
			switch (this.ToolboxType)
			{
			case ToolboxType.none:
				break;
				
			case ToolboxType.ACTAvailableFieldToolTypes:
				break;
				
			case ToolboxType.CodeSnippets:
				break;

			// Each generic control carries an ACTField string naming the kind of field selector to
			// open (Character, Date, YesNo, Number, Picture, Memo, Currency or Decimal, chosen per
			// control) plus the entity name. The ToolboxItem(Type) constructor fills DisplayName
			// and Bitmap from the control type, and DisplayName is then replaced by the caption
			// shown here.
			case ToolboxType.GenericControls:
				ToolboxItem jerseyList = new ToolboxItem(typeof(TextBoxIncrementalGallanex));
				jerseyList.DisplayName = "Auto Increment";
				jerseyList.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				jerseyList.Properties.Add("EntityName", entityname);
				Items.Add(jerseyList); 
             
				ToolboxItem ToolBoxCalendarCombo = new ToolboxItem(typeof(CalendarComboGallanex));
				ToolBoxCalendarCombo.DisplayName = "Calendar Combo";
				ToolBoxCalendarCombo.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Date");
				ToolBoxCalendarCombo.Properties.Add("EntityName", entityname);
				Items.Add(ToolBoxCalendarCombo); 
             
				ToolboxItem ToolBoxCalendarMonth = new ToolboxItem(typeof(CalendarMonthGallanex));
				ToolBoxCalendarMonth.DisplayName = "Calendar Month";
				ToolBoxCalendarMonth.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Date");
				ToolBoxCalendarMonth.Properties.Add("EntityName", entityname);
				Items.Add(ToolBoxCalendarMonth); 
               				
				ToolboxItem ToolBoxGallanexCheckBox = new ToolboxItem(typeof(CheckBoxGallanex));
				ToolBoxGallanexCheckBox.DisplayName = "Check Box";
				ToolBoxGallanexCheckBox.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=YesNo");
				ToolBoxGallanexCheckBox.Properties.Add("EntityName", entityname);
				Items.Add(ToolBoxGallanexCheckBox); 
                
				ToolboxItem ToolBoxGallanexCheckedListBox = new ToolboxItem(typeof(CheckedListBoxGallanex));
				ToolBoxGallanexCheckedListBox.DisplayName = "Checked List Box";
				ToolBoxGallanexCheckedListBox.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				ToolBoxGallanexCheckedListBox.Properties.Add("EntityName", entityname);
				Items.Add(ToolBoxGallanexCheckedListBox); 
                
				ToolboxItem ToolBoxGallanexComboBox = new ToolboxItem(typeof(ComboBoxGallanex));
				ToolBoxGallanexComboBox.DisplayName = "Combo Box";
				ToolBoxGallanexComboBox.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				ToolBoxGallanexComboBox.Properties.Add("EntityName", entityname);
				Items.Add(ToolBoxGallanexComboBox); 
               
				ToolboxItem ToolBoxDropDownListGallanex = new ToolboxItem(typeof(DropDownListGallanex));
				ToolBoxDropDownListGallanex.DisplayName = "Drop Down";
				ToolBoxDropDownListGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				ToolBoxDropDownListGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ToolBoxDropDownListGallanex);    
				
				ToolboxItem ToolboxFilePickerGallanex = new ToolboxItem(typeof(FilePickerGallanex));
				ToolboxFilePickerGallanex.DisplayName = "File Picker";
				ToolboxFilePickerGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				ToolboxFilePickerGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ToolboxFilePickerGallanex); 
             
				ToolboxItem ToolboxFolderPickerGallanex = new ToolboxItem(typeof(FolderPickerGallanex));
				ToolboxFolderPickerGallanex.DisplayName = "Folder Picker";
				ToolboxFolderPickerGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				ToolboxFolderPickerGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ToolboxFolderPickerGallanex); 
             
				// The plain label is the one generic item without an ACTField property, so
				// dropping it does not call for a field.
				ToolboxItem ToolBoxLabel = new ToolboxItem(typeof(LabelGallanex));
				ToolBoxLabel.DisplayName = "Label";
				ToolBoxLabel.Properties.Add("EntityName", entityname);
				Items.Add(ToolBoxLabel); 
				
				ToolboxItem ToolBoxLabelData = new ToolboxItem(typeof(LabelDataGallanex));
				ToolBoxLabelData.DisplayName = "LabelData";
				ToolBoxLabelData.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				ToolBoxLabelData.Properties.Add("EntityName", entityname);
				Items.Add(ToolBoxLabelData); 

				ToolboxItem NumericEditBoxGallanex = new ToolboxItem(typeof(NumericEditBoxGallanex));
				NumericEditBoxGallanex.DisplayName = "Numeric Edit Box";
				NumericEditBoxGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Number");
				NumericEditBoxGallanex.Properties.Add("EntityName", entityname);
				Items.Add(NumericEditBoxGallanex);
				
				ToolboxItem NumericUpDownGallanex = new ToolboxItem(typeof(NumericUpDownGallanex));
				NumericUpDownGallanex.DisplayName = "Numeric UpDown";
				NumericUpDownGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Number");
				NumericUpDownGallanex.Properties.Add("EntityName", entityname);
				Items.Add(NumericUpDownGallanex);
             
				ToolboxItem PictureBoxGallanex = new ToolboxItem(typeof(PictureBoxGallanex));
				PictureBoxGallanex.DisplayName = "Picture";
				PictureBoxGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Picture");
				PictureBoxGallanex.Properties.Add("EntityName", entityname);
				Items.Add(PictureBoxGallanex); 
             
				ToolboxItem ToolBoxRichTextBoxGallanex = new ToolboxItem(typeof(RichTextBoxGallanex));
				ToolBoxRichTextBoxGallanex.DisplayName = "Memo";
				ToolBoxRichTextBoxGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Memo");
				ToolBoxRichTextBoxGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ToolBoxRichTextBoxGallanex); 
             
				ToolboxItem GallanexTextBox = new ToolboxItem(typeof(TextBoxGallanex));
				GallanexTextBox.DisplayName = "Text Box";
				GallanexTextBox.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				GallanexTextBox.Properties.Add("EntityName", entityname);
				Items.Add(GallanexTextBox); 
				
				ToolboxItem TextBoxCurrencyGallanex = new ToolboxItem(typeof(TextBoxCurrencyGallanex));
				TextBoxCurrencyGallanex.DisplayName = "Text Box - Currency";
				TextBoxCurrencyGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Currency");
				TextBoxCurrencyGallanex.Properties.Add("EntityName", entityname);
				Items.Add(TextBoxCurrencyGallanex); 
				
				ToolboxItem TextBoxIncrementalGallanex = new ToolboxItem(typeof(TextBoxIncrementalGallanex));
				TextBoxIncrementalGallanex.DisplayName = "Text Box - Incremental";
				TextBoxIncrementalGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				TextBoxIncrementalGallanex.Properties.Add("EntityName", entityname);
				Items.Add(TextBoxIncrementalGallanex); 
				
				ToolboxItem TextBoxNumericGallanex = new ToolboxItem(typeof(TextBoxNumericGallanex));
				TextBoxNumericGallanex.DisplayName = "Text Box - Numeric";
				TextBoxNumericGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Decimal");
				TextBoxNumericGallanex.Properties.Add("EntityName", entityname);
				Items.Add(TextBoxNumericGallanex); 

				ToolboxItem TextBoxLinkedGallanex = new ToolboxItem(typeof(TextBoxLinkedGallanex));
				TextBoxLinkedGallanex.DisplayName = "Text Box - Hot Linked";
				TextBoxLinkedGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				TextBoxLinkedGallanex.Properties.Add("EntityName", entityname);
				Items.Add(TextBoxLinkedGallanex); 

				ToolboxItem TextBoxMultiLineGallanex = new ToolboxItem(typeof(TextBoxMultiLineGallanex));
				TextBoxMultiLineGallanex.DisplayName = "Text Box - MultiLine";
				TextBoxMultiLineGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				TextBoxMultiLineGallanex.Properties.Add("EntityName", entityname);
				Items.Add(TextBoxMultiLineGallanex); 
				break;

			// Buttons carry only EntityName. The picklist items also carry LinkedTable and Tag
			// naming the linked entity, and the mouse handler reads LinkedTable for custom-table
			// picklists. This case reads HostFramework.CustomEntities, so it needs a non-null
			// framework.
			case ToolboxType.SpecializedControls:
				ToolboxItem ButtonAttachFileGallanex = new ToolboxItem(typeof(ButtonAttachFileGallanex));
				ButtonAttachFileGallanex.DisplayName = "Button [Attach File]";
				ButtonAttachFileGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ButtonAttachFileGallanex); 
				
				ToolboxItem ButtonActivityGallanex = new ToolboxItem(typeof(ButtonActivityGallanex));
				ButtonActivityGallanex.DisplayName = "Button [Create Activity]";
				ButtonActivityGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ButtonActivityGallanex);
              
				ToolboxItem ButtonHistoryGallanex = new ToolboxItem(typeof(ButtonHistoryGallanex));
				ButtonHistoryGallanex.DisplayName = "Button [Create History]";
				ButtonHistoryGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ButtonHistoryGallanex);               
               
				ToolboxItem ButtonNoteGallanex = new ToolboxItem(typeof(ButtonNoteGallanex));
				ButtonNoteGallanex.DisplayName = "Button [Create Note]";
				ButtonNoteGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ButtonNoteGallanex);
              
				ToolboxItem ButtonOKGallanex = new ToolboxItem(typeof(ButtonOKGallanex));
				ButtonOKGallanex.DisplayName = "Button [OK]";
				ButtonOKGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ButtonOKGallanex); 
               
				ToolboxItem ButtonCancelGallanex = new ToolboxItem(typeof(ButtonCancelGallanex));
				ButtonCancelGallanex.DisplayName = "Button [Cancel]";
				ButtonCancelGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ButtonCancelGallanex); 
               
				ToolboxItem ButtonDynamicGallanex = new ToolboxItem(typeof(ButtonDynamicGallanex));
				ButtonDynamicGallanex.DisplayName = "Button [Dynamic]";
				ButtonDynamicGallanex.Properties.Add("EntityName", entityname);
				// The dynamic button's Tag property starts with a small script string.
				ButtonDynamicGallanex.Properties.Add("Tag", " MessageBox.Show('Hello world.')");
				Items.Add(ButtonDynamicGallanex); 

				ToolboxItem ButtonDynamicDLLGallanex = new ToolboxItem(typeof(ButtonDynamicDLLGallanex));
				ButtonDynamicDLLGallanex.DisplayName = "Button [DLL Invoke]";
				ButtonDynamicDLLGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ButtonDynamicDLLGallanex); 
								
				ToolboxItem ButtonMapitGallanex = new ToolboxItem(typeof(ButtonMapitGallanex));
				ButtonMapitGallanex.DisplayName = "Button [MapIt-DriveIt]";
				ButtonMapitGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ButtonMapitGallanex);               
               
				ToolboxItem DateTimePickerRange = new ToolboxItem(typeof(DateTimePickerRange));
				DateTimePickerRange.DisplayName = "Date Time Picker";
				DateTimePickerRange.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				DateTimePickerRange.Properties.Add("EntityName", entityname);
				Items.Add(DateTimePickerRange);
               
				ToolboxItem ComboBoxOJDEExtGallanex = new ToolboxItem(typeof(DropDownListLookupGallanex));
				ComboBoxOJDEExtGallanex.DisplayName = "Drop Down Lookup";
				ComboBoxOJDEExtGallanex.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				ComboBoxOJDEExtGallanex.Properties.Add("EntityName", entityname);
				Items.Add(ComboBoxOJDEExtGallanex);

				ToolboxItem ToolboxFilePickerGallanex1 = new ToolboxItem(typeof(FilePickerGallanex));
				ToolboxFilePickerGallanex1.DisplayName = "File Picker";
				ToolboxFilePickerGallanex1.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				ToolboxFilePickerGallanex1.Properties.Add("EntityName", entityname);
				Items.Add(ToolboxFilePickerGallanex1);

				ToolboxItem ToolboxFolderPickerGallanex1 = new ToolboxItem(typeof(FolderPickerGallanex));
				ToolboxFolderPickerGallanex1.DisplayName = "Folder Picker";
				ToolboxFolderPickerGallanex1.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				ToolboxFolderPickerGallanex1.Properties.Add("EntityName", entityname);
				Items.Add(ToolboxFolderPickerGallanex1);

				ToolboxItem ComboBoxFWEOComponentsGallanex = new ToolboxItem(typeof(LinkContactFields));
				ComboBoxFWEOComponentsGallanex.DisplayName = "Picklist From Contacts";
				ComboBoxFWEOComponentsGallanex.Properties.Add("EntityName", entityname);
				ComboBoxFWEOComponentsGallanex.Properties.Add("LinkedTable", "Contact");
				ComboBoxFWEOComponentsGallanex.Properties.Add("Tag", "Contact");
				Items.Add(ComboBoxFWEOComponentsGallanex); 
                
				ToolboxItem ToolBoxLinkCompanyFields = new ToolboxItem(typeof(LinkCompanyFields));
				ToolBoxLinkCompanyFields.DisplayName = "Picklist From Companies";
				ToolBoxLinkCompanyFields.Properties.Add("EntityName", entityname);
				ToolBoxLinkCompanyFields.Properties.Add("LinkedTable", "Company");
				ToolBoxLinkCompanyFields.Properties.Add("Tag", "Company");
				Items.Add(ToolBoxLinkCompanyFields);
                     
				ToolboxItem ToolBoxLinkGroupFields = new ToolboxItem(typeof(LinkGroupFields));
				ToolBoxLinkGroupFields.DisplayName = "Picklist From Groups";
				ToolBoxLinkGroupFields.Properties.Add("EntityName", entityname);
				ToolBoxLinkGroupFields.Properties.Add("LinkedTable", "Group");
				ToolBoxLinkGroupFields.Properties.Add("Tag", "Group");
				Items.Add(ToolBoxLinkGroupFields);
                     
				ToolboxItem ToolBoxLinkOpportunityFields = new ToolboxItem(typeof(LinkOpportunityFields));
				ToolBoxLinkOpportunityFields.DisplayName = "Picklist From Opportunities";
				ToolBoxLinkOpportunityFields.Properties.Add("EntityName", entityname);
				ToolBoxLinkOpportunityFields.Properties.Add("LinkedTable", "Opportunity");
				ToolBoxLinkOpportunityFields.Properties.Add("Tag", "Opportunity");
				Items.Add(ToolBoxLinkOpportunityFields); 
               
				// One picklist item is added per custom sub-entity other than the current one. Its
				// display name is "Picklist From " plus the proper-cased entity name, and
				// EntityName, LinkedTable and Tag all hold the raw entity name.
				CustomEntityDescriptor[] records = HostFramework.CustomEntities.GetCustomSubEntities();

				foreach(CustomEntityDescriptor record in records)	
				{
					if (record.Name != entityname)
					{
						if (record.Name != entityname)
						{

							ToolboxItem ToolBoxLinkCustomTableFields = new ToolboxItem(typeof(LinkCustomTableFields));
							ToolBoxLinkCustomTableFields.DisplayName = "Picklist From " + Strings.ProperCase(record.Name);
							ToolBoxLinkCustomTableFields.Properties.Add("EntityName", record.Name);
							ToolBoxLinkCustomTableFields.Properties.Add("LinkedTable", record.Name);
							ToolBoxLinkCustomTableFields.Properties.Add("Tag", record.Name);
							Items.Add(ToolBoxLinkCustomTableFields);
						} // if
					} // if
				} // foreach
				break;

			// Items for fields that do not yet exist. Most carry the marker ACTField value
			// "NeedNewACTFieldinACT!" plus an ACTFieldType telling which FieldDataType to create.
			// Number and Integer both request FieldDataType.Integer, with the same
			// TextBoxNumericGallanex control.
			case ToolboxType.ACTNewFieldToolTypes:
				ToolboxItem AnnualEvent = new ToolboxItem(typeof(CalendarComboGallanex));
				AnnualEvent.DisplayName = "AnnualEvent";
				AnnualEvent.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				AnnualEvent.Properties.Add("ACTFieldType", FieldDataType.AnnualEvent);
				Items.Add(AnnualEvent); 
				
				ToolboxItem Character = new ToolboxItem(typeof(TextBoxGallanex));
				Character.DisplayName = "Character";
				Character.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Character.Properties.Add("ACTFieldType", FieldDataType.Character);
				Items.Add(Character); 
				
				ToolboxItem Currency = new ToolboxItem(typeof(TextBoxCurrencyGallanex));
				Currency.DisplayName = "Currency";
				Currency.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Currency.Properties.Add("ACTFieldType", FieldDataType.Currency);
				Items.Add(Currency); 
				
				ToolboxItem Date = new ToolboxItem(typeof(CalendarComboGallanex));
				Date.DisplayName = "Date";
				Date.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Date.Properties.Add("ACTFieldType", FieldDataType.Date);
				Items.Add(Date); 
				
				ToolboxItem DropDown = new ToolboxItem(typeof(DropDownListGallanex));
				DropDown.DisplayName = "Drop Down";
				DropDown.Properties.Add("ACTField", "NeedNewACTFieldinACT");
				DropDown.Properties.Add("ACTFieldType", FieldDataType.Character);
				Items.Add(DropDown); 
				
				ToolboxItem Integer = new ToolboxItem(typeof(TextBoxNumericGallanex));
				Integer.DisplayName = "Integer";
				Integer.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Integer.Properties.Add("ACTFieldType", FieldDataType.Integer);
				Items.Add(Integer); 
				
				ToolboxItem Decimal = new ToolboxItem(typeof(TextBoxDecimalGallanex));
				Decimal.DisplayName = "Decimal";
				Decimal.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Decimal.Properties.Add("ACTFieldType", FieldDataType.Decimal);
				Items.Add(Decimal); 
				
				// Unlike its neighbours, Drop Down Lookup carries a field-selector ACTField and an
				// EntityName, the same shape as the generic-control items.
				ToolboxItem ComboBoxOJDEExtGallanex2 = new ToolboxItem(typeof(DropDownListLookupGallanex));
				ComboBoxOJDEExtGallanex2.DisplayName = "Drop Down Lookup";
				ComboBoxOJDEExtGallanex2.Properties.Add("ACTField", "NeedtoOpenACT!FieldSelector=Character");
				ComboBoxOJDEExtGallanex2.Properties.Add("EntityName", entityname);
				Items.Add(ComboBoxOJDEExtGallanex2);
               
				ToolboxItem Email = new ToolboxItem(typeof(TextBoxLinkedGallanex));
				Email.DisplayName = "Email";
				Email.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Email.Properties.Add("ACTFieldType", FieldDataType.Email);
				Items.Add(Email); 
				
				ToolboxItem InitialCaps = new ToolboxItem(typeof(TextBoxGallanex));
				InitialCaps.DisplayName = "InitialCaps";
				InitialCaps.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				InitialCaps.Properties.Add("ACTFieldType", FieldDataType.InitialCaps);
				Items.Add(InitialCaps); 
				
				ToolboxItem Lowercase = new ToolboxItem(typeof(TextBoxGallanex));
				Lowercase.DisplayName = "Lowercase";
				Lowercase.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Lowercase.Properties.Add("ACTFieldType", FieldDataType.Lowercase);
				Items.Add(Lowercase); 
				
				ToolboxItem Memo = new ToolboxItem(typeof(RichTextBoxGallanex));
				Memo.DisplayName = "Memo";
				Memo.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Memo.Properties.Add("ACTFieldType", FieldDataType.Memo);
				Items.Add(Memo); 
				
				ToolboxItem Number = new ToolboxItem(typeof(TextBoxNumericGallanex));
				Number.DisplayName = "Number";
				Number.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Number.Properties.Add("ACTFieldType", FieldDataType.Integer);
				Items.Add(Number); 
				
				ToolboxItem Phone = new ToolboxItem(typeof(TextBoxGallanex));
				Phone.DisplayName = "Phone";
				Phone.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Phone.Properties.Add("ACTFieldType", FieldDataType.Phone);
				Items.Add(Phone); 
				
				ToolboxItem Picture = new ToolboxItem(typeof(PictureBoxGallanex));
				Picture.DisplayName = "Picture";
				Picture.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Picture.Properties.Add("ACTFieldType", FieldDataType.Picture);
				Items.Add(Picture); 
				
				ToolboxItem Uppercase = new ToolboxItem(typeof(TextBoxGallanex));
				Uppercase.DisplayName = "Uppercase";
				Uppercase.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Uppercase.Properties.Add("ACTFieldType", FieldDataType.Uppercase);
				Items.Add(Uppercase); 
				
				ToolboxItem Url = new ToolboxItem(typeof(TextBoxLinkedGallanex));
				Url.DisplayName = "Url";
				Url.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				Url.Properties.Add("ACTFieldType", FieldDataType.Url);
				Items.Add(Url); 
				
				ToolboxItem YesNoProperties = new ToolboxItem(typeof(CheckBoxGallanex));
				YesNoProperties.DisplayName = "YesNo";
				YesNoProperties.Properties.Add("ACTField", "NeedNewACTFieldinACT!");
				YesNoProperties.Properties.Add("ACTFieldType", FieldDataType.YesNo);
				Items.Add(YesNoProperties); 
				break;
				
			// The list-style attached-to items carry an ACTField value naming a table. The "Single
			// Line" items carry ACTTable instead, and their control types are the ones
			// list_MouseDown maps to the form Tag values "Contacts", "Companies", "Groups" and
			// "Opportunities".
			case ToolboxType.ACTCustomToolTypes:
				ToolboxItem AttachedToList = new ToolboxItem(typeof(AttachedToList));
				AttachedToList.DisplayName = "ALL Entities";
				AttachedToList.Properties.Add("ACTField", "CONTACTS");
				Items.Add(AttachedToList); 
			
				ToolboxItem AttachedToContacts = new ToolboxItem(typeof(AttachedToContacts));
				AttachedToContacts.DisplayName = "Contacts";
				AttachedToContacts.Properties.Add("ACTField", "CONTACTS");
				Items.Add(AttachedToContacts); 
				
				ToolboxItem AttachedToCompanies = new ToolboxItem(typeof(AttachedToCompanies));
				AttachedToCompanies.DisplayName = "Companies";
				AttachedToCompanies.Properties.Add("ACTField", "COMPANY");
				Items.Add(AttachedToCompanies); 
				
				ToolboxItem AttachedToGroups = new ToolboxItem(typeof(AttachedToGroups));
				AttachedToGroups.DisplayName = "Groups";
				AttachedToGroups.Properties.Add("ACTField", "GROUPS");
				Items.Add(AttachedToGroups); 
				
				ToolboxItem AttachedToOpportunities = new ToolboxItem(typeof(AttachedToOpportunities));
				AttachedToOpportunities.DisplayName = "Opportunities";
				AttachedToOpportunities.Properties.Add("ACTField", "TBL_OPPORTUNITY");
				Items.Add(AttachedToOpportunities); 

				ToolboxItem AttachedToUsers = new ToolboxItem(typeof(AttachedToUsers));
				AttachedToUsers.DisplayName = "Users";
				AttachedToUsers.Properties.Add("ACTField", "USERS");
				Items.Add(AttachedToUsers); 
				                     
				ToolboxItem AttachedToContact = new ToolboxItem(typeof(AttachedToTextContact));
				AttachedToContact.DisplayName = "Single Line Contacts";
				AttachedToContact.Properties.Add("ACTTable", "Contact");
				Items.Add(AttachedToContact); 
				
				ToolboxItem AttachedToCompany = new ToolboxItem(typeof(AttachedToTextCompany));
				AttachedToCompany.DisplayName = "Single Line Companies";
				AttachedToCompany.Properties.Add("ACTTable", "Company");
				Items.Add(AttachedToCompany); 
				
				ToolboxItem AttachedToGroup = new ToolboxItem(typeof(AttachedToTextGroup));
				AttachedToGroup.DisplayName = "Single Line Groups";
				AttachedToGroup.Properties.Add("ACTTable", "Group");
				Items.Add(AttachedToGroup); 
				
				ToolboxItem AttachedToOpportunity = new ToolboxItem(typeof(AttachedToTextOpportunity));
				AttachedToOpportunity.DisplayName = "Single Line Opportunities";
				AttachedToOpportunity.Properties.Add("ACTTable", "Opportunity");
				Items.Add(AttachedToOpportunity); 
				break;
				
			// These framework types go through AddItem, which takes each bitmap from the type's
			// ToolboxBitmapAttribute.
			case ToolboxType.componentsToolTypes:
				AddItem(typeof(System.IO.FileSystemWatcher));
				AddItem(typeof(Process));
				AddItem(typeof(System.Timers.Timer));
				break;
				
			case ToolboxType.dataToolTypes:
				AddItem(typeof(System.Data.OleDb.OleDbCommandBuilder));
				AddItem(typeof(System.Data.OleDb.OleDbConnection));
				AddItem(typeof(System.Data.SqlClient.SqlCommandBuilder));
				AddItem(typeof(System.Data.SqlClient.SqlConnection));
				break;
            			
			case ToolboxType.userControlsToolTypes:
				AddItem(typeof(UserControl));
				break;
				
			// Container controls carry only the entity name and no field binding.
			case ToolboxType.windowsFormsContainerTypes:
				ToolboxItem GroupBoxDotNetGallanex = new ToolboxItem(typeof(GroupBoxDotNetGallanex));
				GroupBoxDotNetGallanex.DisplayName = "Group Box";
				GroupBoxDotNetGallanex.Properties.Add("EntityName", entityname);
				Items.Add(GroupBoxDotNetGallanex); 
                
				ToolboxItem PanelGallanex = new ToolboxItem(typeof(PanelGallanex));
				PanelGallanex.DisplayName = "Panel";
				PanelGallanex.Properties.Add("EntityName", entityname);
				Items.Add(PanelGallanex); 
				
				ToolboxItem SplitContainerGallanex = new ToolboxItem(typeof(SplitContainerGallanex));
				SplitContainerGallanex.DisplayName = "Split Container";
				SplitContainerGallanex.Properties.Add("EntityName", entityname);
				Items.Add(SplitContainerGallanex); 
				
				ToolboxItem TabControlGallanex = new ToolboxItem(typeof(TabControlGallanex));
				TabControlGallanex.DisplayName = "Tab Control";
				TabControlGallanex.Properties.Add("EntityName", entityname);
				Items.Add(TabControlGallanex); 				
				break;
			
			case ToolboxType.windowsFormsToolTypes:
				AddItem(typeof(PropertyGrid));
				AddItem(typeof(Label));
				AddItem(typeof(LinkLabel));
				AddItem(typeof(Button));
				AddItem(typeof(TextBox));
				AddItem(typeof(CheckBox));
				AddItem(typeof(RadioButton));
				AddItem(typeof(GroupBox));
				AddItem(typeof(PictureBox));
				AddItem(typeof(Panel));
				AddItem(typeof(DataGrid));
				AddItem(typeof(ListBox));
				AddItem(typeof(CheckedListBox));
				AddItem(typeof(ComboBox));
				AddItem(typeof(ListView));
				AddItem(typeof(TreeView));
				AddItem(typeof(TabControl));	
				AddItem(typeof(DateTimePicker));
				AddItem(typeof(MonthCalendar));
				AddItem(typeof(HScrollBar));
				AddItem(typeof(VScrollBar));
				AddItem(typeof(Splitter));
				AddItem(typeof(System.Windows.Forms.Timer));
				AddItem(typeof(DomainUpDown));
				AddItem(typeof(NumericUpDown));	
				AddItem(typeof(TrackBar));
				AddItem(typeof(ImageList));
				AddItem(typeof(ProgressBar));
				AddItem(typeof(HelpProvider));
				AddItem(typeof(ToolTip));
				AddItem(typeof(ToolBar));
				AddItem(typeof(RichTextBox));
				AddItem(typeof(StatusBar));
				AddItem(typeof(UserControl));
				AddItem(typeof(NotifyIcon));
				AddItem(typeof(ErrorProvider));
				break;
            			
			case ToolboxType.windowsFormsDialogs:
				AddItem(typeof(OpenFileDialog));
				AddItem(typeof(SaveFileDialog));
				AddItem(typeof(FontDialog));
				AddItem(typeof(ColorDialog));				
				break;
				
			case ToolboxType.windowsFormsPrinting:
				AddItem(typeof(PrintDialog));
				AddItem(typeof(PrintPreviewControl));
				AddItem(typeof(PrintPreviewDialog));
				AddItem(typeof(PrintDocument));
				AddItem(typeof(PageSetupDialog));
				break;
				
			// The custom containers here also go through AddItem, so each type needs a
			// ToolboxBitmapAttribute for its bitmap.
			case ToolboxType.windowsFormsCustomTypes:
				AddItem(typeof(PanelGallanex));
				AddItem(typeof(GroupBoxGallanex));
				AddItem(typeof(SplitContainerGallanex));
				AddItem(typeof(TabControlGallanex));
				break;
            			
			// Any ToolboxType value not listed above yields a single TextBoxGallanex after the
			// pointer.
			default:
				AddItem(typeof(TextBoxGallanex));
				break;
			}			
		} // AddToolboxItems


		/// <summary>
		/// Appends an item for a component type. The bitmap comes from the ToolboxBitmapAttribute
		/// that TypeDescriptor reports for the type, and GetImage(type) yields its small image,
		/// which is cast to Bitmap. If the attribute is absent, attr is null and the GetImage call
		/// throws. The exception is rethrown to the caller, and items added before it stay in the
		/// list.
		/// </summary>
		public void AddItem(Type type)
		{
			try
			{
				ToolboxItem ti = new ToolboxItem(type);
				ToolboxBitmapAttribute attr = 
					TypeDescriptor.GetAttributes(type)[typeof(ToolboxBitmapAttribute)] 
					as ToolboxBitmapAttribute;
				ti.Bitmap = (Bitmap)attr.GetImage(type);
				Items.Add(ti);
			}
			catch (Exception) 
			{
				throw;
			} // try
		} // Additem
        

		/// <summary>
		/// Rebuilds the list for attaching records: the pointer, an Activities item, and one
		/// AttachedToCustomTable item per custom sub-entity other than entityname. Display names
		/// are proper-cased, while ACTCustomTable keeps the raw name that list_MouseDown later
		/// copies into the form's Tag. The result is sorted by each item's string text. The
		/// arguments are not stored, so RefreshToolboxItemsACTFields does not repeat this list.
		/// </summary>
		public void AddToolboxItemsCustomControls(ActFramework HostFramework, string entityname)
		{
			Items.Clear();

			try 
			{
				pointer = new ToolboxItem();
				pointer.DisplayName = "<Pointer>";
				pointer.Bitmap = new Bitmap(16, 16);
				Items.Add(pointer);

				ToolboxItem attachedtoactivity = new ToolboxItem(typeof(AttachedToActivity));
				attachedtoactivity.DisplayName = "Activities";
				attachedtoactivity.Properties.Add("ACTField", "TBL_ACTIVITES");
				Items.Add(attachedtoactivity);

				CustomEntityDescriptor[] records = HostFramework.CustomEntities.GetCustomSubEntities();

				foreach(CustomEntityDescriptor record in records)	
				{
					if (record.Name != entityname)
					{
						if (record.Name != entityname)
						{
							ToolboxItem attachedtocompany = new ToolboxItem(typeof(AttachedToCustomTable));
							attachedtocompany.DisplayName = Strings.ProperCase(record.Name);
							attachedtocompany.Properties.Add("ACTCustomTable", record.Name);
							Items.Add(attachedtocompany);
						} // if
					} // if
				} // foreach
				Sort();
			} 
			catch (Exception) 
			{
				throw;
			} // try
		} // AddToolboxItemsCustomControls


		/// <summary>
		/// Does nothing until AddToolboxItemsACTFields has stored a framework and entity name.
		/// After that it rebuilds the same field list against the current design surface, so fields
		/// placed since the last build drop out.
		/// </summary>
		public void RefreshToolboxItemsACTFields()
		{
			if (entityname == null)
				return;
			if (HostFramework == null)
				return;
			AddToolboxItemsACTFields(HostFramework, entityname);
		}


		/// <summary>
		/// Builds one item per field of the named custom entity. The control type is chosen from
		/// the field's data type and pick list. A field is hidden when a component on the design
		/// surface is already bound to it, or when its alias is one of the internal list aliases.
		/// For the extended activity entity, a fixed set of activity items follows, each hidden if
		/// already placed. The list is then sorted. DesignerHost must be set, since every field
		/// scans its container.
		/// </summary>
		public void AddToolboxItemsACTFields(ActFramework HostFramework, string entityname)
		{
			// The arguments are stored before anything else, so a later Refresh repeats this build
			// even if a step below throws.
			this.entityname = entityname;
			this.HostFramework = HostFramework;
			
			Items.Clear();

			try 
			{
				pointer = new ToolboxItem();
				pointer.DisplayName = " <Pointer>";
				pointer.Bitmap = new Bitmap(16, 16);
				Items.Add(pointer);
				
				// The entity descriptor is looked up by name, and a manager typed to
				// CustomSubEntityGallanex supplies the field descriptors enumerated below.
				CustomEntityDescriptor customentitydescriptor = CustomSubEntity.GetCustomEntityDescriptor(
					this.HostFramework, entityname);
				CustomSubEntityManager<CustomSubEntityGallanex> customSubEntityManager = 
					CustomSubEntity.GetCustomSubEntityManager(HostFramework, customentitydescriptor);

				// Create buttons for each field...
				foreach(CustomEntityFieldDescriptor ACTField in customSubEntityManager.GetCustomEntityFieldDescriptors())
				{
					// TextBoxGallanex is the fallback for any data type not matched below.
					Type framework = typeof(TextBoxGallanex);
					
					// Chooses the control for the field. Example: a Character field with a pick
					// list gets ComboBoxGallanex. Without one, a field whose text is "Last Edited
					// By" gets ACTUsersDropDown, and any other gets TextBoxGallanex. Date,
					// DateTime, Time and AnnualEvent all use CalendarComboGallanex.
					switch(ACTField.ACTFieldType)
					{
					case FieldDataType.AnnualEvent:
						framework = typeof(CalendarComboGallanex);
						break;
					case FieldDataType.AutoAssign:
						framework = typeof(TextBoxNumericGallanex);
						break;
					case FieldDataType.Character:
						// A non-null pick list means the field offers fixed choices, so a combo
						// box replaces the plain text box.
						if (HostFramework.PickLists.GetPickList(ACTField) != null)
						{
							framework = typeof(ComboBoxGallanex);
						}
						else
						{
							// The descriptor's ToString text is matched exactly, including case,
							// against these three names.
							switch (ACTField.ToString())
							{
							case "Record Creator":
								framework = typeof(ACTUsersDropDown);
								break;
							case "Last Edited By":
								framework = typeof(ACTUsersDropDown);
								break;
							case "Record Manager":
								framework = typeof(ACTUsersDropDown);
								break;
							default:
								framework = typeof(TextBoxGallanex);
								break;
							}
						}
						break;
					case FieldDataType.Currency:
						// Currency and Decimal fields with a pick list share
						// ComboBoxGallanexCurrency. Without one, they get their own text boxes.
						if (HostFramework.PickLists.GetPickList(ACTField) != null)
						{
							framework = typeof(ComboBoxGallanexCurrency);
						}
						else
						{
							framework = typeof(TextBoxCurrencyGallanex);
						}
						break;
					case FieldDataType.Date:
						framework = typeof(CalendarComboGallanex);
						break;
					case FieldDataType.DateTime:
						framework = typeof(CalendarComboGallanex);
						break;
					case FieldDataType.Time:
						framework = typeof(CalendarComboGallanex);
						break;
					case FieldDataType.Decimal:
						if (HostFramework.PickLists.GetPickList(ACTField) != null)
						{
							framework = typeof(ComboBoxGallanexCurrency);
						}
						else
						{
							framework = typeof(TextBoxDecimalGallanex);
						}
						break;
					case FieldDataType.Email:
						framework = typeof(TextBoxLinkedGallanex);
						break;
					case FieldDataType.InitialCaps:
						framework = typeof(TextBoxGallanex);
						break;
					case FieldDataType.Lowercase:
						framework = typeof(TextBoxGallanex);
						break;
					case FieldDataType.Memo:
						framework = typeof(RichTextBoxGallanex);
						break;
					case FieldDataType.Integer:
						// Integer fields with a pick list use ComboBoxGallanexNumber. The others
						// use the numeric text box.
						if (HostFramework.PickLists.GetPickList(ACTField) != null)
						{
							framework = typeof(ComboBoxGallanexNumber);
						}
						else
						{						
							framework = typeof(TextBoxNumericGallanex);
						}
						break;
					case FieldDataType.Phone:
						framework = typeof(TextBoxGallanex);
						break;
					case FieldDataType.Picture:
						framework = typeof(PictureBoxGallanex);
						break;
					case FieldDataType.Uppercase:
						framework = typeof(TextBoxGallanex);
						break;
					case FieldDataType.Url:
						framework = typeof(TextBoxLinkedGallanex);
						break;
					case FieldDataType.YesNo:
						framework = typeof(CheckBoxGallanex);
						break;
					default:
						framework = typeof(TextBoxGallanex);
						break;
					} // switch
                    
					// the internally defined colour-in-list field is shown as a colour button
					if (ACTField.Alias == "ColorInList")
						framework = typeof(ColorButtonGallanex);

					// The item is built from the chosen control type, so its bitmap comes from
					// that type, and the field's display name becomes the caption.
					ToolboxItem jerseyList = new ToolboxItem(framework);
					ToolboxBitmapAttribute toolbitmapattribute = 
						TypeDescriptor.GetAttributes(framework)[typeof(ToolboxBitmapAttribute)] 
						as ToolboxBitmapAttribute;
					jerseyList.DisplayName = ACTField.DisplayName;
					// The ACTField property is the alias when one exists, otherwise the display
					// name. The surface search below compares against the same value, so a placed
					// control is recognised by the key it was created with.
					if (ACTField.Alias != null)
					{
						jerseyList.Properties.Add("ACTField", ACTField.Alias);
					}
					else
					{
						jerseyList.Properties.Add("ACTField", ACTField.DisplayName);
					}
					
					// Every component on the surface is checked for an ACTField property through
					// TypeDescriptor, so any component type exposing such a property counts. The
					// property's text is compared with the alias or display name after
					// upper-casing both. Example: alias "Phone2" matches a control whose ACTField
					// is "PHONE2". The loop continues after a match, so the whole container is
					// scanned once per field.
					bool found = false;
					foreach (System.ComponentModel.IComponent p in DesignerHost.Container.Components)
					{
						if (p != null)
						{
							if (TypeDescriptor.GetProperties(p)["ACTField"] != null)
							{
								if (ACTField.Alias != null)
								{
									if (TypeDescriptor.GetProperties(p)["ACTField"].GetValue(p) != null)
									{
										if (TypeDescriptor.GetProperties(p)["ACTField"].GetValue(p).ToString().ToUpper() 
											== ACTField.Alias.ToString().ToUpper())
										{
											found = true;
										} // if
									} // if
								}
								else
								{
									if (TypeDescriptor.GetProperties(p)["ACTField"].GetValue(p) != null)
									{
										if (TypeDescriptor.GetProperties(p)["ACTField"].GetValue(p).ToString().ToUpper() 
											== ACTField.DisplayName.ToString().ToUpper())
										{
											found = true;
										} // if
									} // if
								} // if
							} // if
						} // if
					} // foreach

					// These aliases are never offered, whether or not they are on the surface. A
					// null alias matches no case in a C# string switch, so fields without an alias
					// pass through.
					switch (ACTField.Alias)
					{
					case "ColorInList":
						found = true;						
						break;
					
					case "PositionInList": 
						found = true;						
						break;
					
					case "ParentEntityID":
						found = true;						
						break;
					
					case "ParentEntityName":
						found = true;						
						break;
					
					case "ChildEntityID":
						found = true;						
						break;
					
					case "ChildEntityName":
						found = true;						
						break;
					} // switch

					// Only fields not yet bound on the surface are added.
					if (found == false)
					{
						Items.Add(jerseyList);
					} // if
                    
				


				} // foreach
				// The extended activity entity gets extra fixed items for activity properties.
				// Most are hidden when a component's ACTField already equals the item's ACTField
				// value. The four attached-to items are hidden instead when any component's
				// ACTTable property equals the plain entity name, such as "Contact".
				if (entityname == ACTData.GALLANEX_EXTENDED_ACTIVITY)
				{
					ToolboxItem Activity_Project = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.DropDownListGallanex));
					Activity_Project.DisplayName = "Activity - Project";
					Activity_Project.Properties.Add("ACTField", "ACTIVITY Project");
					if (!ACTFieldIsOnSurface("ACTIVITY Project"))
						Items.Add(Activity_Project); 

					ToolboxItem Activity_Type = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.DropDownListGallanex));
					Activity_Type.DisplayName = "Activity - Type";
					Activity_Type.Properties.Add("ACTField", "ACTIVITY Type");
					if (!ACTFieldIsOnSurface("ACTIVITY Type"))
						Items.Add(Activity_Type); 

					// The time-range control binds three values: the combined occurrence field
					// plus separate start and end fields. Only the combined one is checked against
					// the surface.
					ToolboxItem Activity_Time = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.DateTimePickerRange));
					Activity_Time.DisplayName = "Activity - Time range";
					Activity_Time.Properties.Add("ACTField", "ACTIVITY OccurTime");
					Activity_Time.Properties.Add("ACTFieldStart", "ACTIVITY StartTime");
					Activity_Time.Properties.Add("ACTFieldEnd", "ACTIVITY EndTime");
					if (!ACTFieldIsOnSurface("ACTIVITY OccurTime"))
						Items.Add(Activity_Time); 
                    
					ToolboxItem Activity_RecurrencePattern = new ToolboxItem(typeof(usrRecurrencePattern));
					Activity_RecurrencePattern.DisplayName = "Activity - Recurrence Pattern";
					Activity_RecurrencePattern.Properties.Add("ACTField", "ACTIVITY Recurrence Pattern");
					if (!ACTFieldIsOnSurface("ACTIVITY Recurrence Pattern"))
						Items.Add(Activity_RecurrencePattern); 

					ToolboxItem Activity_UseAllDayBanner = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.CheckBoxGallanex));
					Activity_UseAllDayBanner.DisplayName = "Activity - UseAllDayBanner";
					Activity_UseAllDayBanner.Properties.Add("ACTField", "ACTIVITY UseAllDayBanner");
					if (!ACTFieldIsOnSurface("ACTIVITY UseAllDayBanner"))
						Items.Add(Activity_UseAllDayBanner); 

					ToolboxItem Activity_Alarm = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.DropDownListGallanex));
					Activity_Alarm.DisplayName = "Activity - Alarm";
					Activity_Alarm.Properties.Add("ACTField", "ACTIVITY Alarm");
					if (!ACTFieldIsOnSurface("ACTIVITY Alarm"))
						Items.Add(Activity_Alarm); 

					ToolboxItem UsersInvitationList = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.ACTUsersInvitationList));
					UsersInvitationList.DisplayName = "Activity - Users Invitation Status";
					UsersInvitationList.Properties.Add("ACTField", "ACTIVITY Users");
					UsersInvitationList.Properties.Add("ACTTable", "ACTIVITY Users");
					if (!ACTFieldIsOnSurface("ACTIVITY Users"))
						Items.Add(UsersInvitationList); 
                    
					ToolboxItem AttachedToContact = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.AttachedToTextContact));
					AttachedToContact.DisplayName = "Activity - Contacts";
					AttachedToContact.Properties.Add("ACTField", "ACTIVITY Contacts");
					AttachedToContact.Properties.Add("ACTTable", "ACTIVITY Contacts");
					if (!ACTTableIsOnSurface("Contact"))
						Items.Add(AttachedToContact); 
                    
					ToolboxItem AttachedToCompany = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.AttachedToTextCompany));
					AttachedToCompany.DisplayName = "Activity - Companies";
					AttachedToCompany.Properties.Add("ACTField", "ACTIVITY Companies");
					AttachedToCompany.Properties.Add("ACTTable", "ACTIVITY Companies");
					if (!ACTTableIsOnSurface("Company"))
						Items.Add(AttachedToCompany); 
                    
					ToolboxItem AttachedToGroup = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.AttachedToTextGroup));
					AttachedToGroup.DisplayName = "Activity - Groups";
					AttachedToGroup.Properties.Add("ACTField", "ACTIVITY Groups");
					AttachedToGroup.Properties.Add("ACTTable", "ACTIVITY Groups");
					if (!ACTTableIsOnSurface("Group"))
						Items.Add(AttachedToGroup); 
                    
					ToolboxItem AttachedToOpportunity = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.AttachedToTextOpportunity));
					AttachedToOpportunity.DisplayName = "Activity - Opportunties";
					AttachedToOpportunity.Properties.Add("ACTField", "ACTIVITY Opportunties");
					AttachedToOpportunity.Properties.Add("ACTTable", "ACTIVITY Opportunties");
					if (!ACTTableIsOnSurface("Opportunity"))
						Items.Add(AttachedToOpportunity); 

					ToolboxItem Activity_Regarding = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.TextBoxGallanex));
					Activity_Regarding.DisplayName = "Activity - Regarding";
					Activity_Regarding.Properties.Add("ACTField", "ACTIVITY Regarding");
					if (!ACTFieldIsOnSurface("ACTIVITY Regarding"))
						Items.Add(Activity_Regarding); 

					ToolboxItem Activity_Resources = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.CheckedListBoxGallanex));
					Activity_Resources.DisplayName = "Activity - Resources List";
					Activity_Resources.Properties.Add("ACTField", "ACTIVITY Resources");
					if (!ACTFieldIsOnSurface("ACTIVITY Resources"))
						Items.Add(Activity_Resources); 

					ToolboxItem Activity_Location = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.TextBoxGallanex));
					Activity_Location.DisplayName = "Activity - Location";
					Activity_Location.Properties.Add("ACTField", "ACTIVITY Location");
					if (!ACTFieldIsOnSurface("ACTIVITY Location"))
						Items.Add(Activity_Location); 

					ToolboxItem Activity_Priority = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.DropDownListGallanex));
					Activity_Priority.DisplayName = "Activity - Priority";
					Activity_Priority.Properties.Add("ACTField", "ACTIVITY Priority");
					if (!ACTFieldIsOnSurface("ACTIVITY Priority"))
						Items.Add(Activity_Priority); 

					ToolboxItem Activity_OriginalTime = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.CalendarComboGallanex));
					Activity_OriginalTime.DisplayName = "Activity - Original Time";
					Activity_OriginalTime.Properties.Add("ACTField", "ACTIVITY OriginalTime");
					if (!ACTFieldIsOnSurface("ACTIVITY OriginalTime"))
						Items.Add(Activity_OriginalTime); 

					ToolboxItem Activity_BannerColor = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.ColorButtonGallanex));
					Activity_BannerColor.DisplayName = "Activity - BannerColor";
					Activity_BannerColor.Properties.Add("ACTField", "ACTIVITY BannerColor");
					if (!ACTFieldIsOnSurface("ACTIVITY BannerColor"))
						Items.Add(Activity_BannerColor); 
					
					ToolboxItem Activity_Details = new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex));
					Activity_Details.DisplayName = "Activity - Details";
					Activity_Details.Properties.Add("ACTField", "ACTIVITY Details");
					if (!ACTFieldIsOnSurface("ACTIVITY Details"))
						Items.Add(Activity_Details); 

					ToolboxItem Activity_Attachment= new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.FilePickerGallanex));
					Activity_Attachment.DisplayName = "Activity - Attachment";
					Activity_Attachment.Properties.Add("ACTField", "ACTIVITY Attachment");
					if (!ACTFieldIsOnSurface("ACTIVITY Attachment"))
						Items.Add(Activity_Attachment); 

					ToolboxItem Activity_Private= new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.CheckBoxGallanex));
					Activity_Private.DisplayName = "Activity - Private";
					Activity_Private.Properties.Add("ACTField", "ACTIVITY Private");
					if (!ACTFieldIsOnSurface("ACTIVITY Private"))
						Items.Add(Activity_Private); 

					ToolboxItem Activity_Cleared= new ToolboxItem(typeof(Gallanex.Common.Classes.CustomControls.CheckBoxGallanex));
					Activity_Cleared.DisplayName = "Activity - Cleared";
					Activity_Cleared.Properties.Add("ACTField", "ACTIVITY Cleared");
					if (!ACTFieldIsOnSurface("ACTIVITY Cleared"))
						Items.Add(Activity_Cleared); 
				} // if

				// Sorting happens after all additions, so the pointer and the activity items are
				// ordered together with the fields by their string text.
				Sort();
			} 
			catch (Exception) 
			{
				throw;
			} // try
        } // AddToolboxItemsACTFields


		/// <summary>
		/// Returns true for the first component whose ACTField property text equals FieldName,
		/// ignoring case through ToUpper. Null components, components without the property and null
		/// property values are skipped. An empty surface gives false.
		/// </summary>
		private bool ACTFieldIsOnSurface(string FieldName)
		{
			foreach (System.ComponentModel.IComponent p in DesignerHost.Container.Components)
			{
				if (p != null)
				{
					if (TypeDescriptor.GetProperties(p)["ACTField"] != null)
					{
						if (TypeDescriptor.GetProperties(p)["ACTField"].GetValue(p) != null)
						{
							if (TypeDescriptor.GetProperties(p)["ACTField"].GetValue(p).ToString().ToUpper() == FieldName.ToUpper())
							{
								return true;
							} // if
						} // if
					} // if
				} // if
			} // foreach
			return false;
		} // ACTFieldIsOnSurface


		/// <summary>
		/// Same search as ACTFieldIsOnSurface, but on the ACTTable property.
		/// </summary>
		private bool ACTTableIsOnSurface(string TableName)
		{
			foreach (System.ComponentModel.IComponent p in DesignerHost.Container.Components)
			{
				if (p != null)
				{
					if (TypeDescriptor.GetProperties(p)["ACTTable"] != null)
					{
						if (TypeDescriptor.GetProperties(p)["ACTTable"].GetValue(p) != null)
						{
							if (TypeDescriptor.GetProperties(p)["ACTTable"].GetValue(p).ToString().ToUpper() == TableName.ToUpper())
							{
								return true;
							} // if
						} // if
					} // if
				} // if
			} // foreach
			return false;
		} // ACTTableIsOnSurface


		/// <summary>
		/// Replaces the ListBox sort with a quicksort over the whole Items collection. With 0 items
		/// right is -1, and with 1 item right equals left, so QuickSort does nothing in either
		/// case.
		/// </summary>
		protected override void Sort()
		{
			this.QuickSort(0, this.Items.Count - 1);

		} // Sort


		/// <summary>
		/// Recursive quicksort using the leftmost element as pivot. Input that is already in order
		/// makes each partition split off a single item, so the recursion depth then grows with the
		/// number of items.
		/// </summary>
		private void QuickSort(int left, int right)
		{
			if (right > left)
			{
				int pivot = left;
				int pivotNew = QuickSortPartition(left, right, pivot);
				QuickSort(left, pivotNew - 1);   // sort the left partition
				QuickSort(pivotNew + 1, right);  // sort the right partition
			} // if

		} // QuickSort


		/// <summary>
		/// Lomuto partition on the items' ToString text. Example: [C, A, B] with left 0, right 2.
		/// Pivot "C" is swapped to the end, giving [B, A, C]. "B" and "A" are both ≤ "C", so
		/// storeIndex reaches 2, and 2 is returned. The next call on [B, A] swaps pivot "B" to the
		/// end, giving [A, B], and returns 1.
		/// </summary>
		private int QuickSortPartition(int left, int right, int pivot)
		{	// Returns the final position of the partition element.
			string pivotValue = this.Items[pivot].ToString();	//Current pivot value
			Swap(pivot, right);  // Move pivot to end

			int storeIndex = left;
			for (int i = left; i < right; i++) // left ≤ i < right
			{
				// CompareTo is a culture-sensitive string comparison. Items equal to the pivot
				// also move to the left side because the test is >= 0.
				if (pivotValue.CompareTo(this.Items[i].ToString()) >= 0)
				{
					Swap(i, storeIndex);
					storeIndex++;
				} // if
			} // for

			Swap(storeIndex, right);  // Move pivot to its final place
			return storeIndex;

		} // QuickSortPartition


		/// <summary>
		/// Exchanges two entries through the Items indexer, which replaces each entry in place. The
		/// temporary holds the left entry until it is written to the right slot.
		/// </summary>
		private void Swap(int left, int right)
		{
			object oleft = Items[left];
			Items[left] = Items[right];
			Items[right] = oleft;

		} // Swap

	} // MyToolBox
}
