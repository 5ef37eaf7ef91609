/*
 * Builds snippets of script text and places them in the RichEditScript editor. Most inserts put
 * the text on the system clipboard and then call Document.Paste, so text lands at the caret and
 * the user's clipboard is overwritten each time. AddField decodes the selected tree node's Name, a
 * colon-separated key whose prefix picks the kind of snippet. AddGetValue and AddSetValue build
 * typed GetValue/SetValue lines from the field descriptor chosen in a list, and the
 * GenerateCannedRoutine methods return template builders chosen by TableName. KeyDown handling
 * adds Ctrl+/ and a Ctrl+K chord that add or strip "//" at paragraph starts, with
 * _awaitingSecondKey carrying the chord between events.
 */
using System;
using System.Windows.Forms;
using MutableEntities = Act.Framework.MutableEntities;
using DevExpress.XtraEditors;
using DevExpress.XtraPrinting;
using DevExpress.XtraGrid;
using DevExpress.XtraPrinting.Drawing;
using static Gallanex.AI.Common.HelpersACTData;
using DevExpress.XtraRichEdit.Commands;
using DevExpress.XtraRichEdit.Menu;
using DevExpress.Printing;
using DevExpress.XtraReports.Design;
using DevExpress.XtraReports.UI;
using DevExpress.XtraRichEdit;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;


namespace Gallanex.AI.UI.forms
{
	public partial class frmScriptEdit : Form
	{
		private void AddField()
		{
			try
			{
				// With no node selected nothing is inserted, and focus is not moved back to the
				// editor.
				if ((TreeView2.SelectedNode == null))
					return;
				// The branches below test prefixes in order. "CONTROLS:" and "CONTROL:" don't
				// overlap because the eighth character differs. A name matching no prefix only
				// refocuses the editor.
				string nodename = TreeView2.SelectedNode.Name;

                if ( nodename.StartsWith("OPERATORS:"))
                {
                    // The second colon part is upper-cased and padded with spaces so it doesn't
                    // run into adjacent tokens, e.g. "OPERATORS:and" pastes " AND ".
                    Clipboard.SetText(" " + nodename.Split( ':' )[ 1].ToUpper() + " ");
                    RichEditScript.Document.Paste();
                }
                else if (nodename.StartsWith("act-ui://"))
                {

                    // The whole node name goes inside the quotes, and no semicolon is added,
                    // unlike the AUTOMATION and ACTION branches.
                    Clipboard.SetText("App.ExecuteCommand(\"" + nodename + "\" )");
                    RichEditScript.Document.Paste();

                }
				else if ( nodename.StartsWith("CONTROLS:"))
				{
					// we are adding a control
					string getsetvalue = nodename.Substring(0, nodename.IndexOf(":"));
					// Takes everything after the first colon and then everything after the next
					// colon. For example "CONTROLS:Form:txtName" gives "txtName". With no second
					// colon, IndexOf returns -1, so +1 selects the whole remainder.
					string getsetsource = nodename.Substring(nodename.IndexOf(":") + 1);
					string getsetname = getsetsource.Substring(getsetsource.IndexOf(":") + 1);
					// getFieldUsingBrackets returns its input as given, so the extracted text is
					// pasted directly.
					getsetname = getFieldUsingBrackets(getsetname, "<", ">");
					Clipboard.SetText(" " + getsetname + " ");
					RichEditScript.Document.Paste();
					
				}
				else if ( nodename.StartsWith("AUTOMATION:"))
				{
					//we are adding automation
					string[] groups = nodename.Split( ':' );
					// The key is AUTOMATION:kind:entity:path. Both ACTIVITY and CUSTOM read
					// groups[2] and groups[3], so fewer than four parts throws
					// IndexOutOfRangeException. Any other kind leaves FormulaText empty and only
					// ";" and a newline are inserted.
					string CreateEdit = groups[1].ToUpper();
					string EntityType = string.Empty;
					string PathName = string.Empty;
					string FormulaText = string.Empty;
					
					switch (CreateEdit)
					{
						case "ACTIVITY":
                            EntityType = groups[ 2 ].ToUpper();
                            PathName = groups[ 3 ].ToUpper();
							// Worked case: "AUTOMATION:ACTIVITY:CREATE:CALL" gives EntityType
							// "CREATE" and PathName "CALL". Title-casing the lower-cased words
							// produces "Automation.CreateActivity(DataBase, contact, \"CALL\")".
							FormulaText = "Automation." + System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase( EntityType.ToLower()) + System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase( CreateEdit.ToLower()) + "(DataBase, contact, \"" + PathName + "\")";
							
							break;
						case "CUSTOM":
                            EntityType = groups[ 2 ].ToUpper();
                            PathName = groups[ 3 ].ToUpper();
							string customname = string.Empty;
							if ( PathName.StartsWith("TBL_CUSTOM"))
							{
								// The custom name is whatever follows the first "-", e.g.
								// "TBL_CUSTOM-ORDERS" gives "ORDERS", later title-cased to
								// "Orders". A path not starting with TBL_CUSTOM leaves the name
								// empty, so the quoted argument is "".
								customname = PathName.Substring(PathName.IndexOf("-") + 1);
							}
							if ( EntityType == "CREATE")
							{
								// Only CREATE produces text here; any other entity word leaves
								// FormulaText empty.
								FormulaText = "Custom = Automation.CreateCustom(DataBase, contact, \"" + System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(customname.ToLower()) + "\");" + System.Environment.NewLine;
								// The second statement gets its closing ";" from the append in the
								// InsertScript call below.
								FormulaText = FormulaText + "Custom.SetValue(DataBase, \"Fieldname\", \"ValueHere\")";
							}
							
							break;
					}

					// PathName is passed as the text to search for once the snippet is pasted.
					this.InsertScript(FormulaText + ";" + System.Environment.NewLine, PathName);
				}
				else if ( nodename.StartsWith("ACTION:"))
				{
					// adding an action
                    string[] groups = nodename.Split( ':' );
					// ACTION keys put the entity in groups[1] and the verb in groups[2], the
					// reverse of AUTOMATION keys. PathName is read before the switch, so every
					// ACTION name needs at least four parts.
					string action = groups[1].ToUpper();
					string CreateEdit = groups[2].ToUpper();
					string PathName = groups[3].ToUpper();
					string FormulaText = string.Empty;
					switch (action)
					{
						case "ACTIVITY":
							// Worked case: "ACTION:ACTIVITY:CREATE:CALL" gives
							// "Script.CreateActivity(App,\"CALL\", true)"; the verb comes before
							// the entity word.
							FormulaText = "Script." + System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(CreateEdit.ToLower()) + System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase( action.ToLower()) + "(App,\"" + PathName + "\", true)";
							// The _EXTENDED and _WITHALARM paths replace the default call with a
							// multi-line template. Because each template ends with "//end of
							// script", the ";" appended later sits inside that comment line.
							if ( CreateEdit == "CREATE" && PathName == "_EXTENDED")
							{
								FormulaText = "// Create the parameters" + System.Environment.NewLine + "var type = \"Meeting\";" + System.Environment.NewLine + "var regarding = \"My regarding text\";" + System.Environment.NewLine + "var startDate = DateTime.Now.AddDays(0);" + System.Environment.NewLine + "var minutes = 15;" + System.Environment.NewLine + "var open = true;" + System.Environment.NewLine + System.Environment.NewLine + "Script.CreateActivity(App, type , regarding, startDate , minutes , open );" + System.Environment.NewLine + "//end of script";
							}
							if ( CreateEdit == "CREATE" && PathName == "_WITHALARM")
							{
								// Sets out one parameter per line, with trailing comments, before
								// the longer CreateActivity overload is called.
								FormulaText = "";
                                FormulaText = FormulaText + "// Create the parameters" + System.Environment.NewLine;
                                FormulaText = FormulaText + "var type = \"Meeting\";                                  // Type of activity" + System.Environment.NewLine;
                                FormulaText = FormulaText + "var regarding = \"My regarding text\";            // Regarding field" + System.Environment.NewLine;
                                FormulaText = FormulaText + "var startDate = DateTime.Now.AddDays(0);    // Days in the future to schedule" + System.Environment.NewLine;
                                FormulaText = FormulaText + "var minutes = 15;                            // Length in minutes" + System.Environment.NewLine;
                                FormulaText = FormulaText + "var location = \"In House\";                // Location " + System.Environment.NewLine;
                                FormulaText = FormulaText + "var priority = \"Medium\";                  // High , Medium or Low" + System.Environment.NewLine;
                                FormulaText = FormulaText + "var alarmed = false;                       // set to true to set an alarm" + System.Environment.NewLine;
                                FormulaText = FormulaText + "var alarmleadMinutes = 60;            // Alarm lead minutes" + System.Environment.NewLine;
                                FormulaText = FormulaText + "var open = true;                           // true = opens the appointment, false creates but does not open to edit" + System.Environment.NewLine;
                                FormulaText = FormulaText + System.Environment.NewLine;
                                FormulaText = FormulaText + "// Create the activity using the parameters from above" + System.Environment.NewLine;
                                FormulaText = FormulaText + "Script.CreateActivity(App, type , regarding, startDate , minutes , location, priority, alarmed, alarmleadMinutes, open );" + System.Environment.NewLine;
                                FormulaText = FormulaText + "//end of script";
                            }
							break;
						case "COMPANY":
							// Only CREATE and ATTACH verbs produce text; any other verb leaves
							// FormulaText empty.
							if ( CreateEdit == "CREATE")
								FormulaText = "Script.CreateCompany(App)";
							if ( CreateEdit == "ATTACH")
								FormulaText = "Script.AttachCompany(App,[TBL_CONTACT.COMPANY])";
							
							break;
						case "CONTACT":
							// The verb is title-cased into the method name, e.g.
							// "ACTION:CONTACT:EDIT:x" gives "Script.EditContact(App)".
							FormulaText = "Script." + System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase( CreateEdit.ToLower()) + "Contact(App)";
							break;
						case "CUSTOM":
							string customname = string.Empty;
							// Same name extraction as the AUTOMATION CUSTOM case. Only CREATE and
							// EDIT verbs emit a call.
							if ( PathName.StartsWith("TBL_CUSTOM"))
							{
								customname = PathName.Substring(PathName.IndexOf("-") + 1);
							}
							if ( CreateEdit == "CREATE")
								FormulaText = "Script.CreateCustom(App,\"" + System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(customname.ToLower()) + "\")";
							else if ( CreateEdit == "EDIT")
								FormulaText = "Script.EditCustom(App,\"" + System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(customname.ToLower()) + "\")";
							
							break;
					}
					
					// Same as the AUTOMATION branch: a ";" and newline are appended and PathName
					// is searched for after the paste.
					this.InsertScript(FormulaText + ";" + System.Environment.NewLine, PathName);
				}
				else if ( nodename.StartsWith("FUNCTION:") || nodename.StartsWith("CONTROL:"))
				{
					// we are adding a function
                    string fieldgroup = nodename.Substring( 0, nodename.IndexOf( ":" ) );
					// Same two-colon extraction as CONTROLS, e.g. "FUNCTION:Math:Abs()" pastes "
					// Abs() " padded with spaces.
					string fieldsource = nodename.Substring(nodename.IndexOf(":") + 1);
					string fieldname = fieldsource.Substring(fieldsource.IndexOf(":") + 1);
					fieldname = getFieldUsingBrackets(fieldname, "<", ">");
					Clipboard.SetText(" " + fieldname + " ");
					RichEditScript.Document.Paste();
				}
				else if ( nodename.StartsWith("TBL_"))
				{

					// Everything after the first colon is pasted raw, with no padding. Both switch
					// arms do the same. A TBL_ name with no colon makes Substring(0, -1) throw
					// ArgumentOutOfRangeException.
					string fieldgroup = nodename.Substring(0, nodename.IndexOf(":"));
					string fieldsource = nodename.Substring(nodename.IndexOf(":") + 1);
					
					switch (fieldgroup)
					{
						case "TBL_ACTIVITY":
							InsertString(fieldsource);

							break;
						default:
							InsertString(fieldsource);
							break;
					}
					
				}
				// Returns focus to the editor so typing continues at the caret just after the
				// pasted text.
				RichEditScript.Focus();
			}
			catch (System.Exception ex)
			{
				throw ex;
			}
		}
		
		public string getFieldUsingBrackets(string RawTextString, string LeftBracket, string RightBracket)
		{
			try
			{
				
				// The bracket arguments are not read; the string comes back unchanged.
				return RawTextString;
			}
			catch (System.Exception ex)
			{
				throw ex;
			}
		}
		
		private void ReplaceScript(string script)
		{
			// A null script is treated as empty, so the call clears the editor instead of failing.
			if (Object.ReferenceEquals(script, null))
			{
				script = string.Empty;
			}
			try
			{
				
				DevExpress.XtraRichEdit.API.Native.Document doc = this.RichEditScript.Document;
				// BeginUpdate batches the delete and insert into one update. The finally block
				// makes sure EndUpdate runs even if an edit throws, so the control is not left
				// suspended.
				doc.BeginUpdate();
				try
				{
					// Deletes the whole document, inserts at its start and moves the caret to the
					// end. Unlike the other insert helpers, this one writes directly and does not
					// go through the clipboard.
					doc.Delete(doc.Range);
					doc.InsertText(doc.Range.Start, script);
					doc.CaretPosition = doc.Range.End;
				}
				finally
				{
					doc.EndUpdate();
				}
			}
			catch 
			{
				throw;
			}
		}
		
		public void InsertScript(string sScriptText, string sTextToHighlight)
		{
			try
			{
				
				DevExpress.XtraRichEdit.API.Native.DocumentPosition scrollPosition = RichEditScript.Document.CaretPosition;
				// Pasting inserts at the caret, replacing any selection, and overwrites whatever
				// the user had on the clipboard.
				Clipboard.SetText(sScriptText);
				RichEditScript.Document.Paste();
				
				// Searches the whole document for the highlight text with neither case-sensitive
				// nor whole-word matching.
				RichEditScript.Document.FindAll(sTextToHighlight, DevExpress.XtraRichEdit.API.Native.SearchOptions.None);
			}
			catch (System.Exception ex)
			{
				throw ex;
			}
		}
		
		public void InsertString(string str)
		{
			try
			{
				
				DevExpress.XtraRichEdit.API.Native.DocumentPosition scrollPosition = RichEditScript.Document.CaretPosition;
				// Pastes the text exactly as given, with no padding or terminator.
				Clipboard.SetText(str);
				RichEditScript.Document.Paste();
			}
			catch (System.Exception ex)
			{
				throw ex;
			}
		}
		
		public void InsertField(string sFieldText, string sFieldName)
		{
			try
			{
				
				DevExpress.XtraRichEdit.API.Native.DocumentPosition scrollPosition = RichEditScript.Document.CaretPosition;
				// Wraps the field text in square brackets, e.g. "Phone" pastes "[Phone]".
				Clipboard.SetText("[" + sFieldText + "]");
				RichEditScript.Document.Paste();
				
			}
			catch (System.Exception ex)
			{
				throw ex;
			}
		}
		
		public void InsertFieldDate(string sFieldText, string sFieldName)
		{
			try
			{
				
				DevExpress.XtraRichEdit.API.Native.DocumentPosition scrollPosition = RichEditScript.Document.CaretPosition;
				// Emits a parse call around the bracketed field, e.g. "Create Date" pastes
				// DateTime.Parse("[Create Date]").
				Clipboard.SetText("DateTime.Parse(\"[" + sFieldText + "]\")");
				RichEditScript.Document.Paste();
			}
			catch (System.Exception ex)
			{
				throw ex;
			}
		}
		
		private System.Text.StringBuilder GenerateCannedRoutineReplaceField()
		{
			try
			{
				
				
				System.Text.StringBuilder script = new System.Text.StringBuilder();
				// The entity word in the template follows TableName. A table other than the five
				// listed returns an empty builder, and any exception returns null, so callers must
				// check for null.
				if (this.TableName == Gallanex.AI.Common.HelpersACTData.ACTTableName.Contacts)
				{
					script.Append("// CONTACTS //\r\n");
					script.Append("//SetValue(\"Contact\", \"FieldName\", \"value\") ;\r\n");
					script.Append("MessageBox.Show(\"FieldName Value= \" + GetValue(\"Contact\", \"FieldName\"));\r\n");
				}
				else if (this.TableName == Gallanex.AI.Common.HelpersACTData.ACTTableName.Companies)
				{
					script.Append("// COMPANIES //\r\n");
					script.Append("//SetValue(\"Company\", \"FieldName\", \"value\") ;\r\n");
					script.Append("MessageBox.Show(\"FieldName Value= \" + GetValue(\"Company\", \"FieldName\"));\r\n");
				}
				else if (this.TableName == Gallanex.AI.Common.HelpersACTData.ACTTableName.Group)
				{
					script.Append("// GROUPS //\r\n");
					script.Append("//SetValue(\"Group\", \"FieldName\", \"value\") ;\r\n");
					script.Append("MessageBox.Show(\"FieldName Value= \" + GetValue(\"Group\", \"FieldName\"));\r\n");
				}
				else if (this.TableName == Gallanex.AI.Common.HelpersACTData.ACTTableName.Opportunities)
				{
					script.Append("// OPPORTUNITIES //\r\n");
					script.Append("//SetValue(\"Opportunity\", \"FieldName\", \"value\") ;\r\n");
					script.Append("MessageBox.Show(\"FieldName Value= \" + GetValue(\"Opportunity\", \"FieldName\"));\r\n");
				}
				else if (this.TableName == Gallanex.AI.Common.HelpersACTData.ACTTableName.Custom)
				{
					// Custom tables use Entityname as the heading and the two-argument
					// GetValue/SetValue forms that take no entity name.
					script.Append("// " + this.Entityname + " //\r\n");
					script.Append("//SetValue(\"FieldName\", \"value\") ;\r\n");
					script.Append("MessageBox.Show(\"FieldName Value= \" + GetValue(\"FieldName\"));\r\n");
				}
				
				
				return script;
			}
			catch
			{
				return null;
			}
		}
		
		private System.Text.StringBuilder GenerateCannedRoutineDateDiff()
		{
			try
			{
				
				System.Text.StringBuilder script = new System.Text.StringBuilder();
				
				// Only Custom and Contacts tables get the expression; other tables return an empty
				// builder.
				if (this.TableName == Gallanex.AI.Common.HelpersACTData.ACTTableName.Custom)
				{
					// The generated expression takes the minute difference between the FIELDA and
					// FIELDB placeholders and divides by 60, so a 90-minute gap gives 90 / 60.
					script.Append("return (DateAndTime.DateDiff(DateInterval.Minute, FIELDA, FIELDB) / 60);");
				}
				else if (this.TableName == Gallanex.AI.Common.HelpersACTData.ACTTableName.Contacts)
				{
					script.Append("return (DateAndTime.DateDiff(DateInterval.Minute, FIELDA, FIELDB) / 60);");
				}
				
				
				return script;
				
			}
			catch
			{
				return null;
			}
		}
		
		private System.Text.StringBuilder GenerateCannedRoutineDate()
		{
			try
			{
				
				string strDefDateTime = "July 30, 2010";
				System.Text.StringBuilder script = new System.Text.StringBuilder();
				
				// Every line of this template is a comment, so inserting it adds examples the user
				// can uncomment one at a time.
				script.Append("// Get the value of custom tables fields \r\n");
				script.Append("//MessageBox.Show(\"Form Name= \" + Form.Text);\r\n");
				script.Append("//MessageBox.Show(\"Record Creator = \" + Record.RecordCreator);\r\n");
				script.Append("//MessageBox.Show(\"Record Is New  = \" + Record.IsNew);\r\n");
				script.Append("//MessageBox.Show(\"Table Name = \" + this.EntityManager.ManagedEntity.Name);\r\n");
				script.Append("//MessageBox.Show(\"Record Manager= \" + GetValue(\"Record Manager\"));\r\n");
				script.Append("//MessageBox.Show(\"Record Creator= \" + GetValue(\"Record Creator\"));\r\n");
				script.Append("//MessageBox.Show(\"Last Edited By= \" + GetValue(\"Last Edited By\"));\r\n");
				script.Append("//MessageBox.Show(\"Create Date= \" + GetValue(\"Create Date\"));\r\n");
				script.Append("//MessageBox.Show(\"Edit Date=\" + GetValue(\"Edit Date\"));\r\n");
				
				return script;
			}
			catch
			{
				return null;
			}
		}
		
		private System.Text.StringBuilder GenerateCannedRoutineString()
		{
			try
			{
				
				
				System.Text.StringBuilder script = new System.Text.StringBuilder();
				// The template compares the FIELDA and FIELDB placeholders and returns the result
				// as true or false.
				script.Append("if ( FIELDA == FIELDB ) { \r\n");
				script.Append("    return true;\r\n");
				script.Append("}\r\n");
				script.Append("else\r\n");
				script.Append("{\r\n");
				script.Append("    return false;\r\n");
				script.Append("}\r\n");
				
				return script;
			}
			catch
			{
				return null;
			}
		}
		
		private System.Text.StringBuilder GenerateCannedRoutineParameters()
		{
			try
			{
				
				System.Text.StringBuilder script = new System.Text.StringBuilder();
				// Only the first line is active; it reads "Record Manager" through the
				// two-argument GetValue with the "Contact" entity.
				script.Append("MessageBox.Show(\"Record Manager= \" + GetValue(\"Contact\",\"Record Manager\"));\r\n");
				script.Append("\r\n");
				script.Append("//MessageBox.Show(\"Database= \" + HostFramework.CurrentDatabase);\r\n");
				script.Append("//MessageBox.Show(\"Record Creator= \" + GetValue(\"Record Creator\"));\r\n");
				script.Append("//MessageBox.Show(\"Last Edited By= \" + GetValue(\"Last Edited By\"));\r\n");
				script.Append("//MessageBox.Show(\"Create Date= \" + GetValue(\"Create Date\"));\r\n");
				script.Append("//MessageBox.Show(\"Edit Date=\" + GetValue(\"Edit Date\"));\r\n");
				
				return script;
			}
			catch
			{
				return null;
			}
		}
		
		private System.Text.StringBuilder GenerateCannedRoutineSystem()
		{
			try
			{
				
				System.Text.StringBuilder script = new System.Text.StringBuilder();
				// The two active lines show the current time with custom format strings in the
				// generated script; the rest are commented examples.
				script.Append("MessageBox.Show(\"Now  Long format= \" + DateTime.Now.ToString(\"MM/dd/yyyy H: mm\"));\r\n");
				script.Append("MessageBox.Show(\"Date  Short format= \" + DateTime.Now.ToString(\"MMMM dd\"));\r\n");
				script.Append("\r\n");
				script.Append("//MessageBox.Show(\"Database= \" + HostFramework.CurrentDatabase);\r\n");
				script.Append("//MessageBox.Show(\"Record Creator= \" + GetValue(\"Record Creator\"));\r\n");
				script.Append("//MessageBox.Show(\"Last Edited By= \" + GetValue(\"Last Edited By\"));\r\n");
				script.Append("//MessageBox.Show(\"Create Date= \" + GetValue(\"Create Date\"));\r\n");
				script.Append("//MessageBox.Show(\"Edit Date=\" + GetValue(\"Edit Date\"));\r\n");
				
				return script;
			}
			catch
			{
				return null;
			}
		}
		
		private void chkRunonStartup_CheckedChanged(object sender, EventArgs e)
		{
			// Reads chkRunSchedule, not the sender, and only shows the notice when that box is
			// checked; unchecking shows nothing.
			if (chkRunSchedule.Checked)
				MessageBox.Show("When 'Run on schedule' option is ON this math function runs on a schedule." + "\r\n" + "\r\n" + "Please use the [Create] button in the 'Auto Run Schedule' area to create the schedule.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Information);
		}
		
		private void RunWizard(int typeformula)
		{
			try
			{
				
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}
		
		private void cboTables_SelectedIndexChanged(object sender, EventArgs e)
		{
			// The table, action-type and function-type combo boxes all rebuild the list through
			// RefreshList.
			RefreshList();
		}
		
		private void cboActionsType_SelectedIndexChanged(object sender, EventArgs e)
		{
			RefreshList();
		}
		
		private void cboFunctionType_SelectedIndexChanged(object sender, EventArgs e)
		{
			RefreshList();
		}
		
		private void bbSave_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			// The result of SaveChanges is not acted on here, whereas btnOK_Click_1 closes the
			// form only when it returns true.
			SaveChanges();
		}
		
		private void bbsave2_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			SaveChanges();
		}
		
		private void bbAdd_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			AddField();
		}
		
		private void bbBuild_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
		{
			RunWizard(3);
		}
		
		private void RefreshList()
		{
			try
			{
				
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}
		
		private void RefreshUI()
		{
			try
			{
				
			}
			catch
			{
			}
		}
		
		private void btnAddScript_Click(object sender, EventArgs e)
		{
			AddField();
		}
		
		private void RichEditScript_ZoomChanged(System.Object sender, System.EventArgs e)
		{
			try
			{
				
				// Stores the zoom under "MathFormula.ZoomFactor" on every zoom change, as a
				// string.
				Preferences.SetValue("MathFormula.ZoomFactor", this.RichEditScript.Views.SimpleView.ZoomFactor.ToString());
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}
		
		// begin GetValue and SetValue routines
		private void btnGetValue_Click(System.Object sender, System.EventArgs e)
		{
			this.AddGetValue();
		}
		
		private void btnSetValue_Click(System.Object sender, System.EventArgs e)
		{
			this.AddSetValue();
		}
		
		private void lstFieldsSet_DoubleClick(System.Object sender, System.EventArgs e)
		{
			this.AddSetValue();
		}
		
		private void lstFieldsGet_DoubleClick(System.Object sender, System.EventArgs e)
		{
			this.AddGetValue();
		}
		
		private void AddGetValue()
		{
			try
			{
                // These starting values are overwritten when an item is selected and are never
                // used otherwise, because the method returns when there is no item.
                string classname = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase( this.Entityname.ToLower());
				string fieldname = this.Entityname;
				string nowrapper = ".ToString()";
				string objwrapper = "";
				string objwrapper_end = "";
				MutableEntities.MutableEntityFieldDescriptor item = null;
				if (lstFieldsGet.SelectedItem != null)
				{
					// The selected item must be an Objects.ObjectNamed whose Value is a field
					// descriptor. Any other item throws InvalidCastException, which the catch
					// block turns into a message box.
					item = ( MutableEntities.MutableEntityFieldDescriptor ) ( ( Objects.ObjectNamed ) lstFieldsGet.SelectedItem ).Value;
					classname = item.DisplayName;
					fieldname = item.DisplayName;
				}
				if (item == null)
				{
					return;
				}
                // The field type picks the declared variable type, an optional conversion opened
                // before GetValue, and a suffix added after it. Type names not listed fall to a
                // string declaration that keeps the default ".ToString()".
                switch ( item.ACTFieldType )
                {
                    case Act.Framework.Database.FieldDataType.BusinessUnit:
                    case Act.Framework.Database.FieldDataType.GlobalUser:
                    case Act.Framework.Database.FieldDataType.LocalUser:
                        // User and business-unit fields are declared as object with no conversion,
                        // so GetValue's result is assigned as is.
                        classname = "object " + MakeValidVariableName(classname);
                        nowrapper = "";
                        break;
                    case Act.Framework.Database.FieldDataType.CompanyLink:
                    case Act.Framework.Database.FieldDataType.ContactLink:
                    case Act.Framework.Database.FieldDataType.ContactPhone:
                    case Act.Framework.Database.FieldDataType.CurrencyLink:
                    case Act.Framework.Database.FieldDataType.GroupLink:
                    case Act.Framework.Database.FieldDataType.IconList:
                    case Act.Framework.Database.FieldDataType.LookupTable:
                    case Act.Framework.Database.FieldDataType.Message:
                        classname = "string " + MakeValidVariableName(classname);
                        nowrapper = ".ToString()";
                        break;
                    case Act.Framework.Database.FieldDataType.Number:
                    case Act.Framework.Database.FieldDataType.Percentage:
                    case Act.Framework.Database.FieldDataType.Money:
                        // Worked case: a Number field named "Sales Total" on a CONTACT entity
                        // yields decimal Sales_Total = Convert.ToDecimal(GetValue("Contact","Sales
                        // Total"));.
                        classname = "decimal " + MakeValidVariableName(classname);
                        objwrapper = "Convert.ToDecimal(";
                        objwrapper_end = ")";
                        nowrapper = "";
                        break;
                    case Act.Framework.Database.FieldDataType.DateTime:
                    case Act.Framework.Database.FieldDataType.Date:
                    case Act.Framework.Database.FieldDataType.Time:
                        classname = "DateTime " + MakeValidVariableName(classname);
                        objwrapper = "Convert.ToDateTime(";
                        objwrapper_end = ")";
                        nowrapper = "";
                        break;
                    case Act.Framework.Database.FieldDataType.Checkbox:
                        classname = "bool " + MakeValidVariableName(classname);
                        // objwrapper_end is empty because the nowrapper suffix ".ToString())"
                        // closes the Parse call, giving Boolean.Parse(GetValue(...).ToString());.
                        objwrapper = "Boolean.Parse(";
                        objwrapper_end = "";
                        nowrapper = ".ToString())";
                        break;
                    default:
                        classname = "string " + MakeValidVariableName(classname);
                        break;
                }

				// The entity is title-cased from the lower-cased Entityname, e.g. "CONTACT"
				// becomes "Contact".
				string entity = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(Entityname.ToLower());
				// The declaration uses the cleaned variable name, while GetValue receives the
				// display name unchanged.
				classname = classname + " = " + objwrapper + "GetValue(\"" + entity + "\",\"" + fieldname + "\")" + objwrapper_end + nowrapper + ";";
				Clipboard.SetText(classname);
				RichEditScript.Document.Paste();
				RichEditScript.Focus();
			}
			catch ( Exception ex )
			{
                // Errors are shown to the user instead of being rethrown, so a failed insert
                // leaves the editor unchanged.
                MessageBox.Show( ex.Message, "Impact AI Studio");
			}
		}
		
		private void AddSetValue()
		{
			try
			{				
				string classname = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase( Entityname.ToLower());
				string fieldvalue = "NewValue";
				MutableEntities.MutableEntityFieldDescriptor item = null;
				if (lstFieldsSet.SelectedItem != null)
				{
					item = ( MutableEntities.MutableEntityFieldDescriptor ) ( ( Objects.ObjectNamed ) lstFieldsSet.SelectedItem ).Value;
					classname = item.DisplayName;
				}
				if (item == null)
				{
					return;
				}
                // The field type picks a placeholder literal. Link and text types get the quoted
                // "NewValue", while the default case leaves the bare token NewValue unquoted.
                // LocalUser is quoted here but declared as object in AddGetValue.
                switch ( item.ACTFieldType )
                {
                    case Act.Framework.Database.FieldDataType.BusinessUnit:
                    case Act.Framework.Database.FieldDataType.GlobalUser:
                        fieldvalue = "";
                        break;
                    case Act.Framework.Database.FieldDataType.CompanyLink:
                    case Act.Framework.Database.FieldDataType.ContactLink:
                    case Act.Framework.Database.FieldDataType.ContactPhone:
                    case Act.Framework.Database.FieldDataType.CurrencyLink:
                    case Act.Framework.Database.FieldDataType.GroupLink:
                    case Act.Framework.Database.FieldDataType.IconList:
                    case Act.Framework.Database.FieldDataType.LocalUser:
                    case Act.Framework.Database.FieldDataType.LookupTable:
                    case Act.Framework.Database.FieldDataType.Message:
                        fieldvalue = "\"NewValue\"";
                        break;
                    case Act.Framework.Database.FieldDataType.Number:
                    case Act.Framework.Database.FieldDataType.Percentage:
                        fieldvalue = "0";
                        break;
                    case Act.Framework.Database.FieldDataType.Money:
                        // Worked case: a Money field "Amount" on CONTACT pastes
                        // SetValue("Contact","Amount",0D);.
                        fieldvalue = "0D";
                        break;
                    case Act.Framework.Database.FieldDataType.DateTime:
                    case Act.Framework.Database.FieldDataType.Time:
                        fieldvalue = "DateTime.Now.AddDays(0)";
                        break;
                    case Act.Framework.Database.FieldDataType.Date:
                        fieldvalue = "DateTime.Now.AddDays(0) ";
                        break;
                    case Act.Framework.Database.FieldDataType.Checkbox:
                        fieldvalue = "false";
                        break;
                    default:
                        fieldvalue = "NewValue";
                        break;
                }

                string entity = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(this.Entityname.ToLower());

				// Unlike AddGetValue, no variable is declared; only the call statement is pasted.
				classname = "SetValue(\"" + entity + "\",\"" + classname + "\"," + fieldvalue + ");";
				Clipboard.SetText(classname);
				RichEditScript.Document.Paste();
				RichEditScript.Focus();
			}
			catch ( Exception ex )
			{
                MessageBox.Show( ex.Message, "Impact AI Studio");
			}
		}

        private string MakeValidVariableName(string input)
        {
            // An empty or null input gives "_" so the declaration still has a name.
            if (string.IsNullOrEmpty(input))
                return "_";

            // Replace any invalid character with underscore
            string result = System.Text.RegularExpressions.Regex.Replace(input, "[^a-zA-Z0-9_]", "_");

            // Ensure it doesn't start with digit
            if (char.IsDigit(result[0]))
                result = "_" + result;

            return result;
        }
		
		private void btnOK_Click_1(object sender, EventArgs e)
		{
            try
            {
                // The form closes with OK only when SaveChanges reports success; otherwise it
                // stays open for correction.
                if (this.SaveChanges())
                {
                    this.DialogResult = DialogResult.OK;
                    this.Close();
                }
            }
            catch ( Exception ex )
            {
                throw ex;
            }
		}

        private void imageListBoxControl1_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Both field lists are sent back first, so only indexes 0 and 1 bring one forward.
            // Indexes 2 to 7 populate another list instead, and any other index, including -1 for
            // no selection, does nothing more.
            this.lstFieldsSet.SendToBack();
            this.lstFieldsGet.SendToBack();

            switch ( lstType.SelectedIndex )
            {

                case 0:
                    this.lstFieldsSet.BringToFront();

                    break;
                case 1:

                    this.lstFieldsGet.BringToFront();
                    break;
                case 2:
                    this.PopulateActionsList();
                    break;
                case 3:
                    // Indexes 3, 5, 6 and 7 share one populate routine and differ only by the
                    // category string passed in.
                    this.PopulateFunctionsList( "Logical" );
                    break;
                case 4:
                    this.PopulateOperatorsList();
                    break;
                case 5:
                    this.PopulateFunctionsList( "DateTime" );
                    break;
                case 6:
                    this.PopulateFunctionsList( "Math" );
                    break;
                case 7:
                    this.PopulateFunctionsList( "String" );
                    break;
                default:
                    break;
            }
        }

        private void richEditControl1_KeyDown( object sender, KeyEventArgs e )
        {
            // Ctrl+/ — toggle comment on current line
            if ( e.Control && e.KeyCode == Keys.OemQuestion )
            {
                ToggleComment();
                // Suppressing the key press stops the keystroke from also reaching the editor as
                // typed input.
                e.SuppressKeyPress = true;
            }
            // Ctrl+K — first key of chord, wait for second
            else if ( e.Control && e.KeyCode == Keys.K )
            {
                // Sets the chord flag for the next KeyDown. Ctrl must stay held, because a fresh
                // KeyDown for the Ctrl key itself falls to the last branch and clears the flag.
                _awaitingSecondKey = true;
                e.SuppressKeyPress = true;
            }
            // Ctrl+K followed by Ctrl+C — comment block
            else if ( _awaitingSecondKey && e.Control && e.KeyCode == Keys.C )
            {
                // A Ctrl+C without a preceding Ctrl+K does not reach this branch; it falls to the
                // last branch and keeps its normal copy behaviour.
                CommentSelection();
                _awaitingSecondKey = false;
                e.SuppressKeyPress = true;
            }
            // Ctrl+K followed by Ctrl+U — uncomment block
            else if ( _awaitingSecondKey && e.Control && e.KeyCode == Keys.U )
            {
                UncommentSelection();
                _awaitingSecondKey = false;
                e.SuppressKeyPress = true;
            }
            // Any other key cancels a potential chord
            else
            {
                // No SuppressKeyPress here, so ordinary keys still reach the editor.
                _awaitingSecondKey = false;
            }
        }

        private void CommentSelection()
        {
            var doc = this.RichEditScript.Document;

            doc.BeginUpdate();

            try
            {
                var selection = doc.Selection;

                // Works by whole paragraphs: from the one holding the selection start to the one
                // holding its end. With an empty selection both are the same paragraph, so only
                // the caret's line is changed.
                var startParagraph = doc.Paragraphs.Get(selection.Start);
                var endParagraph = doc.Paragraphs.Get(selection.End);

                var para = startParagraph;
                while (para != null)
                {
                    // The "//" goes at the very start of the paragraph, ahead of any indentation.
                    doc.InsertText(para.Range.Start, "//");

                    if (para == endParagraph)
                    {
                        break;
                    }

                    // The position at the end of the current paragraph's range is used to fetch
                    // the next paragraph. The loop stops after endParagraph has been processed, or
                    // on null.
                    para = doc.Paragraphs.Get(para.Range.End);
                }
            }

            finally
            {
                // Runs even if an insert throws, so the batched update is always closed.
                doc.EndUpdate();
            }
        }

        private void UncommentSelection()
        {
            var doc = this.RichEditScript.Document;

            doc.BeginUpdate();

            try
            {
                var selection = doc.Selection;

                var startParagraph = doc.Paragraphs.Get(selection.Start);
                var endParagraph = doc.Paragraphs.Get(selection.End);

                var para = startParagraph;
                while (para != null)
                {
                    string text = doc.GetText(para.Range);
                    // Only a "//" at the very start of the paragraph is removed; an indented "
                    // //" is left alone.
                    if (text.StartsWith("//"))
                    {
                        // Removes exactly two characters, so each call strips one level, e.g.
                        // "////x" becomes "//x".
                        DevExpress.XtraRichEdit.API.Native.DocumentRange commentRange = doc.CreateRange(para.Range.Start, 2);
                        doc.Delete(commentRange);
                    }

                    if (para == endParagraph)
                    {
                        break;
                    }

                    // Advances the same way as CommentSelection, stopping after endParagraph.
                    para = doc.Paragraphs.Get(para.Range.End);
                }
            }

            finally
            {
                doc.EndUpdate();
            }
        }
    }
}
