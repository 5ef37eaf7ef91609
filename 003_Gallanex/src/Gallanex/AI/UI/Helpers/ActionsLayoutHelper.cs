/*
 * Reads a ".ai" XML file stored next to the host's current form layout, turns its entries into
 * buttons on a panel and items on a host toolbar, runs the script of a clicked toolbar item, and
 * writes edited buttons back to the file. LoadAllFromXml calls the button, toolbar and event
 * loaders in turn. Each loader builds the same path and reads it through GetButtonLayoutCached, so
 * an unchanged file is deserialized once. Static state is shared across calls: _commandMap links
 * toolbar command ids to layout entries for aiButton_Click, and _registeredCommands keeps host
 * registration to one per id. UnLoadAllFromXml clears the map and removes what the loaders added,
 * so a reload starts from an empty panel and toolbar.
 */
using ACT.BusinessLogicEditor;
using Act.Framework;
using Act.UI;
using Act.UI.Core;
using CustomAIControls;
using Gallanex.AI.Common;
using Gallanex.Compiler;
using DevExpress.XtraEditors;
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Serialization;

namespace Gallanex.AI.UI.helpers
{
    public static class ActionsLayoutHelper
    {
        private static readonly Dictionary<string, ButtonLayoutInfo> _commandMap =
           new Dictionary<string, ButtonLayoutInfo>();

        // Cache ButtonLayout XML so startup doesn't deserialize multiple times
        private static readonly object _buttonLayoutCacheLock = new object();
        /// <summary>
        /// The cache holds one layout. A hit needs the same full path, last write time and length.
        /// The initial null, MinValue and -1 values never match a real file. Every read and write
        /// of these four fields happens under _buttonLayoutCacheLock.
        /// </summary>
        private static string _cachedButtonLayoutPath = null;
        private static DateTime _cachedButtonLayoutLastWriteUtc = DateTime.MinValue;
        private static long _cachedButtonLayoutLength = -1;
        private static ButtonLayout _cachedButtonLayout = null;

        // Track which toolbar commands were already registered so we don't re-register every startup
        private static readonly HashSet<string> _registeredCommands =
            new HashSet<string>(StringComparer.OrdinalIgnoreCase);

        #region Cleanup/Remove Items From Designer
        public static void UnLoadAllFromXml(
          Control panelDetails,
           PreferencesAI PreferencesAI,
            global::Act.UI.ActApplication HostApplication,
          Act.Framework.ActFramework HostFramework)
        {
            // 1) Clear any stale mappings from previous loads (important in SDI/multi-window)
            _commandMap.Clear();

            // 2) Remove existing buttons from panelDetails (release memory)
            var existingButtons = panelDetails.Controls.OfType<CustomAIControls.ButtonAI>().ToList();
            // ToList takes a snapshot first. Removing controls while OfType is still enumerating
            // panelDetails.Controls would change the collection under the loop.
            foreach (var b in existingButtons)
            {
                panelDetails.Controls.Remove(b);
                b.Dispose();
            }

            // 3) Remove existing ai toolbar items
            foreach (dynamic cmd in HostApplication.Explorer.CommandBarCollection)
            {
                // Upper-casing the name makes the match case-insensitive. Any command bar whose
                // name contains "TOOLBAR" is scanned, not only the one named by the loaders.
                if (((string)cmd.Name.ToUpper()).IndexOf("TOOLBAR") >= 0)
                {
                    // Ids are collected in this first pass and removed in a second pass, so
                    // ControlCollection is not modified while it is being iterated.
                    var ai = new List<string>();

                    foreach (dynamic ctrl in cmd.ControlCollection)
                    {
                        if (ctrl == null) continue;
                        string cmdId = ((Act.UI.Core.CommandBarControl)ctrl).Command;
                        if (!string.IsNullOrWhiteSpace(cmdId) &&
                            cmdId.StartsWith("aiStudio-ui://", StringComparison.OrdinalIgnoreCase))
                        {
                            ai.Add(cmdId);   
                        }
                    }

                    foreach (var cmdId in ai)
                    {
                        HelpersACTAPPFunctions.RemoveToolBarItem(cmdId, HostApplication);
                    }
                }
            }
        }

        #endregion

        #region Load Designer Methods 
        /// <summary>
        /// Panel buttons load first, then toolbar items, then screen events. Only the toolbar step
        /// uses toolbarName.
        /// </summary>
        public static void LoadAllFromXml(
            Control panelDetails, string toolbarName,
          PreferencesAI Preferences,
          Act.UI.ActApplication HostApplication,
         Act.Framework.ActFramework HostFramework)
        {
            LoadButtonsFromXml(panelDetails, Preferences, HostApplication, HostFramework);

            // Toolbar buttons + screen events
            // Layout is used to find layout and design objects.
            LoadToolBarsFromXml(Preferences, toolbarName, HostApplication, HostFramework);
            LoadEventsFromXml(Preferences, HostApplication, HostFramework);
        }

        public static void LoadButtonsFromXml(
         Control panelDetails,
          PreferencesAI Preferences,
          Act.UI.ActApplication HostApplication,
         Act.Framework.ActFramework HostFramework)
        {
            // For example, a form layout file "Contact.cly" gives "Contact.cly.ai". The toolbar
            // and event loaders build the same path, so after the first read they get the cached
            // layout.
            var layoutPath = HostApplication.UILayoutDesignerManager
        .GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.Form).fileName;

            layoutPath += ".ai";

            var layout = GetButtonLayoutCached(layoutPath);
            if (layout == null) return;

            // The panel is checked only after the layout is fetched, so even a null panel still
            // fills the cache for the other loaders.
            if (panelDetails == null) return;

            // Highest ZIndex first: ZIndex is the saved child index, where 0 is frontmost
            foreach (var info in layout.Buttons.OrderByDescending(b => b.ZIndex))
            {
                if (info == null) continue;

                // Screen-load and toolbar entries are skipped here; LoadEventsFromXml and
                // LoadToolBarsFromXml handle those types.
                if (info.EventType == Enumerators.AiDesignMode.ScreenLoadEvent) continue;
                if (info.EventType == Enumerators.AiDesignMode.Toolbar) continue;

                //  Create the correct subclass
                CustomAIControls.ButtonAI btn = CustomAIControls.ButtonHelpers.CreateButtonFromType(info.EventType);
                // CreateButtonFromType can return null for an event type it does not map to a
                // control. Such entries are skipped rather than stopping the loop.
                if (btn == null) continue;
                // Apply persisted properties
                ApplyButtonInfo(btn, info);
                btn.HostApplication = HostApplication;
                btn.HostFramework = HostFramework;
                btn.Preferences = Preferences;
                panelDetails.Controls.Add(btn);
                panelDetails.Controls.SetChildIndex(btn, info.ZIndex);
                // BringToFront puts each new button on top of the controls already on the panel.
                // Adding in descending ZIndex therefore leaves ZIndex 0 frontmost, as saved.
                btn.BringToFront();
            }
        }

        /// <summary>
        /// Adds one toolbar item per Toolbar-type entry in ascending ZIndex order. It leaves the
        /// toolbar untouched when the layout is missing or the named toolbar is not yet present on
        /// the host.
        /// </summary>
        public static void LoadToolBarsFromXml(       
          PreferencesAI Preferences,
          string toolbarName,
          Act.UI.ActApplication HostApplication,
         Act.Framework.ActFramework HostFramework)
        {
            var layoutPath = HostApplication.UILayoutDesignerManager
        .GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.Form).fileName;

            layoutPath += ".ai";

            var layout = GetButtonLayoutCached(layoutPath);
            if (layout == null) return;

            // If toolbars haven't been built yet, bail cleanly
            if (!ToolBarExists(HostApplication, toolbarName)) return;

            // TOOLBARS
            foreach (var info in layout.Buttons.OrderBy(b => b.ZIndex))
            {
                if (info == null) continue;
                if (info.EventType != Enumerators.AiDesignMode.Toolbar) continue;

                string commandId = "aiStudio-ui://" + info.Id.ToString();

                // The indexer overwrites rather than adds. Reloading replaces stale entries, and
                // if two entries share an Id the later one wins.
                _commandMap[commandId] = info;

                // When EventName is null, the two text arguments fall back to "Impact" and "Impact
                // Action". The item is added on every load; only the host command registration
                // below is guarded.
                HelpersACTAPPFunctions.AddToolBarItem(
                    toolbarName,
                    commandId,
                     info.EventName ?? "Impact",
                    info.EventName ?? "Impact Action",
                    info.ButtonImage, info.ButtonImage,
                    HostApplication,
                    false);


                // Only register once per commandId
                RegisterCommandOnce(HostApplication, commandId);
            }
        }

        /// <summary>
        /// Reads the layout through the same cache and walks its screen-load entries in ascending
        /// ZIndex order.
        /// </summary>
        public static void LoadEventsFromXml(
         PreferencesAI Preferences,
          Act.UI.ActApplication HostApplication,
         Act.Framework.ActFramework HostFramework)
        {
            var layoutPath = HostApplication.UILayoutDesignerManager
        .GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.Form).fileName;

            layoutPath += ".ai";

            var layout = GetButtonLayoutCached(layoutPath);
            if (layout == null) return;

            // Screen events
            foreach (var info in layout.Buttons.OrderBy(b => b.ZIndex))
            {
                if (info == null) continue;
                if (info.EventType != Enumerators.AiDesignMode.ScreenLoadEvent) continue;
            }
        }
    

        /// <summary>
        /// Returns null for a blank path, a missing or empty file, or a failed load. After a failed
        /// load the previous cache entry is kept. The lock is released while the file is read, so
        /// two callers can both load the file; the last one to finish sets the cache.
        /// </summary>
        public static ButtonLayout GetButtonLayoutCached(string xmlLayoutPath)
        {
            if (string.IsNullOrWhiteSpace(xmlLayoutPath)) return null;

            var fi = new FileInfo(xmlLayoutPath);
            if (!fi.Exists) return null;
            if (fi.Length == 0) return null; // A 0-byte file is still being written

            // Normalized path + cheap signature
            var fullPath = fi.FullName;
            var lastWriteUtc = fi.LastWriteTimeUtc;
            var length = fi.Length;

            lock (_buttonLayoutCacheLock)
            {
                // A file rewritten to the same length but with a new write time fails this test
                // and is read again. SaveButtonToLayout relies on this, because its rewrite
                // changes the write time.
                if (_cachedButtonLayout != null &&
                    string.Equals(_cachedButtonLayoutPath, fullPath, StringComparison.OrdinalIgnoreCase) &&
                    _cachedButtonLayoutLastWriteUtc == lastWriteUtc &&
                    _cachedButtonLayoutLength == length)
                {
                    return _cachedButtonLayout;
                }
            }

            // The file is read outside the lock, so a slow disk read does not block other callers
            // that only need the cache check.
            var loaded = LoadButtonLayoutFromXml(xmlLayoutPath);
            if (loaded == null) return null;

            lock (_buttonLayoutCacheLock)
            {
                _cachedButtonLayoutPath = fullPath;
                _cachedButtonLayoutLastWriteUtc = lastWriteUtc;
                _cachedButtonLayoutLength = length;
                _cachedButtonLayout = loaded;
            }

            return loaded;
        }

        /// <summary>
        /// Makes up to five attempts. An IOException waits 50 ms and retries, so at worst about 250
        /// ms pass before giving up. Any other exception, such as a deserialization failure on
        /// malformed XML, returns null at once. If all five attempts throw IOException, layout is
        /// still null and null is returned.
        /// </summary>
        private static ButtonLayout LoadButtonLayoutFromXml(string xmlLayoutPath)
        {
            if (string.IsNullOrWhiteSpace(xmlLayoutPath)) return null;
            if (!File.Exists(xmlLayoutPath)) return null;

            var fi = new FileInfo(xmlLayoutPath);
            if (fi.Length == 0) return null; // A 0-byte file is still being written

            ButtonLayout layout = null;

            var serializer = new XmlSerializer(typeof(ButtonLayout));

            // Retry a few times if something is mid-write (rare, but cheap insurance)
            for (int attempt = 0; attempt < 5; attempt++)
            {
                try
                {
                    // FileShare.ReadWrite lets the file open even while another handle has it open
                    // for writing.
                    using (var fs = new FileStream(xmlLayoutPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                    {
                        layout = (ButtonLayout)serializer.Deserialize(fs);
                    }
                    // The loop ends after the first successful deserialize; later attempts only
                    // happen after an IOException.
                    break;
                }
                catch (IOException)
                {
                    // transient lock, wait briefly and retry
                    System.Threading.Thread.Sleep(50);
                }
                catch
                {
                    // content is actively being processed during design time, just ignore
                    return null;
                }
            }

            return layout;
        }

        /// <summary>
        /// The CommandBarCollection indexer may throw for an unknown name. Any exception is treated
        /// as "toolbar absent", the same as a null result.
        /// </summary>
        private static bool ToolBarExists(Act.UI.ActApplication HostApplication, string toolbarName)
        {
            if (HostApplication == null) return false;
            if (HostApplication.Explorer == null) return false;
            if (HostApplication.Explorer.CommandBarCollection == null) return false;

            try
            {
                var bar = HostApplication.Explorer.CommandBarCollection[toolbarName];
                return bar != null;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// The set compares ids case-insensitively and is static, so each id is registered once for
        /// the life of the process. That holds across unloads and reloads too. aiButton_Click
        /// becomes the handler the host calls with the command string.
        /// </summary>
        private static void RegisterCommandOnce(Act.UI.ActApplication HostApplication, string commandId)
        {
            if (HostApplication == null) return;
            if (string.IsNullOrWhiteSpace(commandId)) return;

            if (_registeredCommands.Contains(commandId)) return;

            // RegisterType.Always is passed for every command registered here.
            HostApplication.RegisterCommand(commandId, aiButton_Click, RegisterType.Always);
            _registeredCommands.Add(commandId);
        }

        #endregion

        /// <summary>
        /// The column set is fixed. A missing file gives an empty table that still has all sixteen
        /// columns. This method reads the file directly, bypassing the cache, and has no catch, so
        /// deserialization errors reach the caller.
        /// </summary>
        public static DataTable GetActionTable(string layoutPath)
        {
            var table = new DataTable();
            table.Columns.Add("ID", typeof(Guid));
            table.Columns.Add("EventType", typeof(string));
            table.Columns.Add("EventName", typeof(string));
            table.Columns.Add("ButtonName", typeof(string));
            table.Columns.Add("LayoutName", typeof(string));
            table.Columns.Add("EntityType", typeof(string));
            table.Columns.Add("TableName", typeof(string));
            table.Columns.Add("ACTField", typeof(string));
            table.Columns.Add("IsActive", typeof(bool));
            table.Columns.Add("OnNavigate", typeof(bool));
            table.Columns.Add("OrderID", typeof(int));
            table.Columns.Add("Prompt", typeof(string));
            table.Columns.Add("Width", typeof(int));
            table.Columns.Add("Height", typeof(int));
            table.Columns.Add("Left", typeof(int));
            table.Columns.Add("Top", typeof(int));

            if (!File.Exists(layoutPath)) return table;

            var serializer = new XmlSerializer(typeof(ButtonLayout));
            using (var fs = new FileStream(layoutPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            {
                var layout = (ButtonLayout)serializer.Deserialize(fs);

                // Order by ZIndex or any relevant field
                foreach (var info in layout.Buttons.OrderBy(b => b.ZIndex))
                {
                    var row = table.NewRow();
                    // Entries are read in ascending ZIndex order. The "Prompt" column takes
                    // OriginalPrompt, and fields such as TriggerFieldName, UserID and DatabaseName
                    // are not copied into the table.
                    row["ID"] = info.Id;
                    row["EventType"] = info.EventType.ToString();
                    row["EventName"] = info.EventName;
                    row["ButtonName"] = info.ButtonName;
                    row["LayoutName"] = info.LayoutName;
                    row["EntityType"] = info.EntityType;
                    row["TableName"] = info.TableName;
                    row["ACTField"] = info.ACTField;
                    row["IsActive"] = info.IsActive;
                    row["OnNavigate"] = info.OnNavigate;
                    row["OrderID"] = info.OrderID;
                    row["Prompt"] = info.OriginalPrompt;
                    row["Width"] = info.Width;
                    row["Height"] = info.Height;
                    row["Left"] = info.Left;
                    row["Top"] = info.Top;

                    table.Rows.Add(row);
                }
            }

            return table;
        }

        #region Application Events
        /// <summary>
        /// General Method to Apply Persisted Properties and Image 
        /// </summary>
        /// <param name="btn"></param>
        /// <param name="info"></param>
        public static void ApplyButtonInfo(CustomAIControls.ButtonAI btn, ButtonLayoutInfo info)
        {
            // Identity and data fields are copied first. Location, size, image and text come
            // after.
            btn.ID = info.Id;
            btn.EventType = info.EventType;
            btn.EventName = info.EventName;
            btn.ButtonName = info.ButtonName;
            btn.LayoutName = info.LayoutName;
            btn.ACTField = info.ACTField;
            btn.EntityType = info.EntityType;
            btn.TableName = info.TableName;
            btn.TriggerFieldName = info.TriggerFieldName  ;
            btn.UserID = info.UserID;
            btn.DatabaseName = info.DatabaseName;

            btn.OnNavigate = info.OnNavigate;
            btn.IsActive = info.IsActive;
            btn.OriginalPrompt = info.OriginalPrompt;
            btn.ACTCodeSnippet = info.ACTCodeSnippet;

            // The saved Left, Top, Width and Height become the button's position and size.
            // UpdateLayoutInfoFromButton writes them back the same way.
            btn.Location = new Point(info.Left, info.Top);
            btn.Size = new Size(info.Width, info.Height);

            // Set image first (via designer property of SimpleButton)
            // DevExpress uses ImageOptions wrapper
            btn.ImageOptions.Image =  info.ButtonImage;

            // Then set text
            if (btn.EventType == Enumerators.AiDesignMode.Button) btn.Text = info.ButtonName;
            else  btn.Text = info.EventName;    
        }
        /// <summary>
        /// The host calls this with the full command string. An id missing from _commandMap, for
        /// example after UnLoadAllFromXml, returns silently.
        /// </summary>
        public static void aiButton_Click(string command)
        {
            if (!_commandMap.TryGetValue(command, out ButtonLayoutInfo info))
                return;

            ExecuteToolbar(info);
        }

        /// <summary>
        /// Checks that a snippet exists, creates the compiler, merges the snippet with current
        /// record values, then compiles and runs it. A missing snippet, a failed merge, compiler
        /// errors and thrown exceptions each end in a message box.
        /// </summary>
        private static void ExecuteToolbar(ButtonLayoutInfo info)
        {
            if (info == null) return;

            try
            {
                // The snippet is turned into a string before the blank check. A snippet made only
                // of whitespace counts as "no script".
                if (info.ACTCodeSnippet == null ||
                    string.IsNullOrWhiteSpace(info.ACTCodeSnippet.ToString()))
                {
                    MessageBox.Show("There is no script to run.", "Impact AI Studio");
                    return;
                }

                AiCompiler compiler = new AiCompiler(
                    ActApplication.Instance,
                    ActApplication.Instance.ActFramework,
                    null);

                // GetScriptMerged returns null on any failure, which the next check reports as
                // "Script failed."
                string scriptToRun = GetScriptMerged(info.ACTCodeSnippet.ToString());

                string code = string.Empty;

                if (scriptToRun == null)
                {
                    MessageBox.Show("Script failed.", "Impact AI Studio");
                    return;
                }

                // The wait cursor is set just before compiling and running. It is reset to default
                // in the error branch below.
                Cursor.Current = Cursors.WaitCursor;

                CompilerErrorCollection Errors = compiler.CompileAndRunCode(
                    scriptToRun,
                    code,
                    null,
                    null,
                    null);

                // All compiler error texts are shown together in one box, one per line.
                if (Errors != null && Errors.HasErrors)
                {
                    Cursor.Current = Cursors.Default;
                    MessageBox.Show(string.Join(Environment.NewLine,
                        Errors.Cast<CompilerError>().Select(e => e.ErrorText)), "Impact AI Studio");
                }

            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Impact AI Studio Execution Error");
            }
        }

        /// <summary>
        /// Resolves the placeholders in the snippet against the current contact, company, group and
        /// opportunity, with the contact table as the default. Any exception is swallowed and gives
        /// null.
        /// </summary>
        private static string GetScriptMerged(string txt)
        {
            try
            {
                HelpersACTData.ACTTableName tableName = HelpersACTData.ACTTableName.ACTContact;
                // Resolve inline tables }{ACT(Firstname)}{ACT(Surname)}
                string toolBarAction = HelpersMath.GetExpression(ActApplication.Instance, ActApplication.Instance.ActFramework, txt, null, null, null,
                    ActApplication.Instance.ApplicationState.CurrentContact,
                    ActApplication.Instance.ApplicationState.CurrentCompany,
                    ActApplication.Instance.ApplicationState.CurrentGroup,
                    ActApplication.Instance.ApplicationState.CurrentOpportunity,
                    null, tableName, null);

                return toolBarAction;
            }
            catch (Exception)
            {
            }
            return null;
        }
        #endregion
        #region Layout-file-operations  (XML Serializer)

        /// <summary>
        /// Loads XML and locates the ButtonLayoutInfo whose Id matches the given command GUID.
        /// </summary>
        public static ButtonLayoutInfo GetButtonFromLayout(string layoutPath, string commandId)
        {
            if (!File.Exists(layoutPath) || string.IsNullOrWhiteSpace(commandId))
                return null;

            var serializer = new XmlSerializer(typeof(ButtonLayout));
            using (var fs = new FileStream(layoutPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            {
                var layout = (ButtonLayout)serializer.Deserialize(fs);
                // Returns null when no entry has a matching Id.
                return layout.Buttons
                             .FirstOrDefault(b => b.Id.ToString() == commandId);
            }
        }

        /// <summary>
        /// Takes an in-memory ButtonAI (or subclass) and writes its properties
        /// straight back into the XML file at layoutPath.
        /// </summary>
        public static void SaveButtonToLayout(string layoutPath, CustomAIControls.ButtonAI btn)
        {
            // Only updates an entry that already exists. A null button, blank or missing path,
            // empty layout or unmatched Id returns without writing anything.
            if (btn == null || string.IsNullOrWhiteSpace(layoutPath)) return;
            if (!System.IO.File.Exists(layoutPath)) return;

            var serializer = new XmlSerializer(typeof(ButtonLayout));

            ButtonLayout layout;
            ButtonLayoutInfo info;

            //  Read fully and close the read stream before writing.
            using (var fsRead = new FileStream(layoutPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            {
                // The read stream is closed before the write below. The write opens with
                // FileShare.None and would fail while the read handle is still open.
                layout = (ButtonLayout)serializer.Deserialize(fsRead);
            }

            if (layout?.Buttons == null) return;

            // Entries are matched by Guid equality on Id, not by name.
            info = layout.Buttons.FirstOrDefault(b => b.Id == btn.ID);
            if (info == null) return;

            // Update the info object with the current button settings
            UpdateLayoutInfoFromButton(info, btn);

            // Serialize back to the file path
            using (var fsStandardDesign = new FileStream(layoutPath, FileMode.Create, FileAccess.Write, FileShare.None))
            {
                // FileMode.Create truncates the file, so the whole layout is rewritten with the
                // updated entry in place.
                serializer.Serialize(fsStandardDesign, layout);
            }

            // Refreshing the map lets a later toolbar click run the edited snippet without a
            // reload. The rewrite also changes the file's write time, so the next cached read
            // loads it again.
            _commandMap["aiStudio-ui://" + info.Id.ToString()] = info;
        }
        /// <summary>
        /// Copy every runtime property back into our ButtonLayoutInfo.
        /// </summary>
        private static void UpdateLayoutInfoFromButton(ButtonLayoutInfo info, CustomAIControls.ButtonAI btn)
        {
            // allow user to change event names within runtime
            info.EventType = btn.EventType;
            // ButtonName is taken from btn.Text. ApplyButtonInfo sets Text to EventName for
            // non-Button types, so saving such a button stores its EventName as ButtonName.
            info.EventName = btn.EventName;
            info.ButtonName = btn.Text;
            info.LayoutName = btn.LayoutName;
            info.ACTField = btn.ACTField;
            info.EntityType = btn.EntityType;
            info.TableName = btn.TableName;
            info.TriggerFieldName = btn.TriggerFieldName;
            info.UserID = btn.UserID;
            info.DatabaseName = btn.DatabaseName;

            info.OnNavigate = btn.OnNavigate;
            info.IsActive = btn.IsActive;
            info.OriginalPrompt = btn.OriginalPrompt;
            info.ACTCodeSnippet = btn.ACTCodeSnippet;

            // Position and size are written back from the button's current bounds, matching the
            // Point and Size set in ApplyButtonInfo.
            info.Left = btn.Left;
            info.Top = btn.Top;
            info.Width = btn.Width;
            info.Height = btn.Height;

            //  read the current image off the DevExpress SimpleButton
            info.ButtonImage = btn.ImageOptions.Image;
        }


        #endregion
    }
}
