/*
 * Keeps a list of AI prompt definitions in an XML file and exposes it as a bindable list,
 * optionally narrowed to one mode. The constructor loads at once: Load() first writes a built-in
 * set of prompts if the file is absent, then reads every Item element into a PromptItem, using
 * defaults for missing or unreadable fields. When a mode filter is set, items of other modes are
 * held aside, and Save() writes them back after Prompts, rebuilding the whole file from memory.
 * Each Load() assigns a new list to Prompts, so anything holding or bound to the previous list
 * does not see reloaded data. The two query helpers filter Prompts lazily.
 */
using static Enumerators;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Xml.Linq;

public class PromptRepository
{
    /// <summary>
    /// Fixed per instance; Load() and Save() both use this same path, so every repository reads and
    /// writes exactly one file.
    /// </summary>
    private readonly string _filePath;
    /// <summary>
    /// Null means no filtering: Prompts holds every mode and _otherModes stays the empty list from
    /// its initializer. The field is readonly, so an instance keeps the same filter from
    /// construction on.
    /// </summary>
    private readonly AiMode? _modeFilter;
    // The items of the other modes that a mode filter leaves out of Prompts, written back by Save().
    private List<PromptItem> _otherModes = new List<PromptItem>();
    /// <summary>
    /// Replaced with a new BindingList on every Load(), not cleared and refilled. A grid bound to
    /// the old instance must be rebound after a reload.
    /// </summary>
    public BindingList<PromptItem> Prompts { get; private set; }

    /// <summary>
    /// The constructor has side effects: it may create a directory and a file on disk, and it reads
    /// the file, so XML or IO errors surface here.
    /// </summary>
    public PromptRepository(string filePath, AiMode? modeFilter = null)
    {
        _filePath = filePath;
        _modeFilter = modeFilter;
        // This empty list is replaced almost at once by Load(); it only keeps Prompts non-null
        // until Load() assigns its own list.
        Prompts = new BindingList<PromptItem>();
        Load();
    }

    /// <summary>
    /// Seeds the file only when it does not exist at all. An existing file is never reseeded, even
    /// if it holds no Item elements, in which case Prompts simply comes out empty.
    /// </summary>
    private void EnsureFile()
    {
        if (!File.Exists(_filePath))
        {
            // Path.GetDirectoryName returns null for a bare file name, which
            // Directory.CreateDirectory rejects with an exception, so _filePath needs a directory
            // part. CreateDirectory does nothing when the directory is already there.
            Directory.CreateDirectory(Path.GetDirectoryName(_filePath));
            // Every seeded item is active, and the element names and layout match what Load()
            // reads and Save() writes. Full texts go into CDATA sections so multi-line texts and
            // quote characters are stored verbatim.
            var doc = new XDocument(
                new XElement("Items",
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Analyze.ToString()),
                        new XElement("PromptText", "Contact Overview"),
                        new XElement("FullText", new XCData("Contact Overview"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Analyze.ToString()),
                        new XElement("PromptText", "Key Risk Areas"),
                        new XElement("FullText", new XCData("Provide a brief overview of the contact and their relationship with the organization."))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Analyze.ToString()),
                        new XElement("PromptText", "Next Best Actions"),
                        new XElement("FullText", new XCData("Recommend clear next actions such as scheduling follow-ups and engaging stakeholders."))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Analyze.ToString()),
                        new XElement("PromptText", "Brief Summary"),
                        new XElement("FullText", new XCData("Give me back a brief summary including sales projections."))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Analyze.ToString()),
                        new XElement("PromptText", "Company Web Site"),
                        new XElement("FullText", new XCData("Use the Contact web site to analyze their business."))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "1-2-3 - Open a form to create a new contact and activity"),
                        new XElement("FullText", new XCData(
@"1. Open a new form with the contact, city state and zip code fields
2. The form should have an OK and Cancel button. 
3. If the user clicks OK,  CREATE a new contact with those values 
4. Then open a new to-do activity."))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "1-2-3 - Open a form to update the current contact."),
                        new XElement("FullText", new XCData(
@"1. Open a new form with the contact, title and phone fields
2. The form should have an OK and Cancel button. 
3. If the user clicks OK,  update the contact with those values"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Open map using [Business Address]"),
                        new XElement("FullText", new XCData("open google maps using the contact addess fields"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Open map using [Home Address]"),
                        new XElement("FullText", new XCData("open google maps using these fields [Home Address 1][Address 2][Home City][Home State][Home State][Home ZIP Code]"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Open map using the contact business fields"),
                        new XElement("FullText", new XCData("open google maps using the contact business fields"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Navigate to the web site using the email adress"),
                        new XElement("FullText", new XCData("get the url from the email adress and open a browser to that address."))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Navigate to the web site"),
                        new XElement("FullText", new XCData("navigate to the web site"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Driving Directions using MapQuest"),
                        new XElement("FullText", new XCData(@"
1. Gather all the street address from the contactlist
2. Place those address on the clipboard
3. Make ""45 Sample Road Lakeview ST 00000"" the first and last address  
4. Open https://www.mapquest.com/routeplanner/copy-paste."))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Call the mpbile phone  <-- NOTICE THE TYPO!!!"),
                        new XElement("FullText", new XCData("call the mpbile phone"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Call the phone"),
                        new XElement("FullText", new XCData("call the phone phone"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Email send a professional introductory email "),
                        new XElement("FullText", new XCData("Send a professional introductory email"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Email send a funny introductory email "),
                        new XElement("FullText", new XCData("Send a funny introductory email"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Dislay all the fields   << Note: Open the Script Editor to see the power!"),
                        new XElement("FullText", new XCData("get the values of all the fields in the current contact's record "))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Total count of the activities"),
                        new XElement("FullText", new XCData("display the count of all the activities in a messagebox"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Total value of all the opportunities"),
                        new XElement("FullText", new XCData(
@"1. Get  the total value of all the opportunities attached to the current contact
2. Display the results in a message"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Total value of the opportunities and set the field \"Opportunity Total\""),
                        new XElement("FullText", new XCData(
@"1. Get the total value of all the opportunities attached to this contact 
2. Set the field ""Opportunity Total"" in the Contact Table"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Total records under the all tabs"),
                        new XElement("FullText", new XCData(
@"Display the count of all the relations in a messagebox seperated by type"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Total minutes the activities"),
                        new XElement("FullText", new XCData("How many minutes are in the activities and display the results in a message"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Execute.ToString()),
                        new XElement("PromptText", "Zaps"),
                        new XElement("FullText", new XCData(@"1. Open a form to enter a text message add the users phone number
2. If OK is clicked, validate it
3. Add the phone field to receive the text message, convert it to JSON
4. Send the text message to Zappier it to zappier 
5. My zap ID is '999988887777666655554444333322221111'
6. Update the field ""Last Text Message' with todays date"))
                    ),

                    // AiMode.Query
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "Current Contact's Notes"),
                        new XElement("FullText", new XCData("Give me a report for all the notes on the current contact"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "Current Contact's Histories"),
                        new XElement("FullText", new XCData("Give me a report for all the histories on the current contact"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "Current Contact's Activities"),
                        new XElement("FullText", new XCData("I want a report showing all the activities for the current contact"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "Current Contact's open opportunities"),
                        new XElement("FullText", new XCData("I want a report showing all the open opportunities for the current contact"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "Current Contact's Notes and Histories"),
                        new XElement("FullText", new XCData("I want a report showing all the notes and Histories for the current contact"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "Current Contact's Activities and Opportunities"),
                        new XElement("FullText", new XCData("I want a report showing all the opportunities and activities for the current contact"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "Opportunities greater then $12,000"),
                        new XElement("FullText", new XCData("How contact with open opportunities greater then 12000"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "All contacts who are customers"),
                        new XElement("FullText", new XCData("Contacts where id/status contains customer"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "All contacts new last month"),
                        new XElement("FullText", new XCData("Contacts where the created date is last month"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "All contacts new this month"),
                        new XElement("FullText", new XCData("Contacts where the created date is this month"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "All contacts new this year"),
                        new XElement("FullText", new XCData("Contacts where the created date is this year"))
                    ),
                    new XElement("Item",
                        new XElement("IsActive", true),
                        new XElement("Mode", AiMode.Query.ToString()),
                        new XElement("PromptText", "Opportunities in a presentation stage"),
                        new XElement("FullText", new XCData("List of open opportunities where stage = presentation show opp name stage and total"))
                    )
                )
            ); 
            
            // After this write, Load() reads the file back like any other, so the seeded items go
            // through the same parsing as user-edited ones.
            doc.Save(_filePath);

        }
    }
  
    /// <summary>
    /// Public so callers can discard in-memory edits and re-read the file. Any changes to Prompts
    /// that were not saved are lost.
    /// </summary>
    public void Load()
    {
        
        // Called first so that XDocument.Load below always finds a file. A file that exists but is
        // empty or not well-formed XML still makes XDocument.Load throw.
        EnsureFile();
     

        // doc.Root is the root element whatever its name. Only its direct Item children are read;
        // other elements are ignored.
        var doc = XDocument.Load(_filePath);
        // This is a lazy query: each enumeration builds fresh PromptItem objects. IsActive
        // defaults to false when the element is missing, while text that is not a valid boolean
        // throws. Mode parsing ignores case, so "execute" gives Execute, and a missing or
        // unrecognized value such as "Bogus" falls back to Analyze. A missing PromptText or
        // FullText element gives null.
        var items = doc.Root.Elements("Item")
            .Select(x => new PromptItem
            {
                IsActive = (bool?)x.Element("IsActive") ?? false,
                Mode = Enum.TryParse<AiMode>((string)x.Element("Mode"), true, out var m) ? m : AiMode.Analyze,
                PromptText = (string)x.Element("PromptText"),
                FullText = (string)x.Element("FullText")
            });

        // With a mode filter, only items of that mode are kept in Prompts; the items of every other
        // mode are kept aside, so that Save() writes them back with Prompts.
        if (_modeFilter.HasValue)
        {
            // ToList() runs the query here, so _otherModes holds its own copies of the other
            // modes' items, separate from anything put in Prompts.
            _otherModes = items.Where(p => p.Mode != _modeFilter).ToList();
            // This wraps the original query, not the list above, so the items in Prompts are built
            // by a second enumeration over the same loaded document. The two sets never overlap.
            items = items.Where(p => p.Mode == _modeFilter);
        }

        // ToList() fixes the items at load time, so later edits to the file on disk are not seen
        // until Load() runs again.
        Prompts = new BindingList<PromptItem>(items.ToList());

    }

   
    /// <summary>
    /// Writes Prompts over the file as it stands in memory, including inactive items, followed by
    /// the items of the other modes that a mode filter left out at the last Load().
    /// </summary>
    public void Save()
    {
        // The file is rebuilt from Prompts (and the other modes' items as last loaded) on every save
        // instead of being merged with what is on disk. Element names and order must stay in step
        // with what Load() reads.
        var doc = new XDocument(
            new XElement("Items",
                Prompts.Concat(_otherModes).Select(p =>
                    new XElement("Item",
                        new XElement("IsActive", p.IsActive),
                        new XElement("Mode", p.Mode.ToString()),
                        new XElement("PromptText", p.PromptText),
                        new XElement("FullText", new XCData(p.FullText ?? ""))
                    )
                )
            )
        );
        // Overwrites the whole file in one call. The directory was already created during Load().
        // Each instance writes its own copy of the other modes as it last loaded them, so a Save()
        // through this instance replaces anything another instance wrote to the same file since
        // this one's last Load().
        doc.Save(_filePath);
    }

    /// <summary>
    /// The Prompts property is read when this method is called, but the filter runs on each
    /// enumeration. An enumerable taken before a later Load() keeps reading the replaced list, and
    /// IsActive changes made after the call still show up.
    /// </summary>
    public IEnumerable<PromptItem> GetActivePrompts() => Prompts.Where(p => p.IsActive);

    /// <summary>
    /// Searches only Prompts, so on a filtered repository, any mode other than the filter returns
    /// nothing, even when the file holds items of that mode.
    /// </summary>
    public IEnumerable<PromptItem> GetPromptsByMode(AiMode mode)
        => Prompts.Where(p => p.Mode == mode);

    /// <summary>
    /// A plain data holder with no change notification. A BindingList therefore reports adds,
    /// removes and resets, but not edits to these properties.
    /// </summary>
    public class PromptItem
    {
        /// <summary>
        /// Stored as "true" or "false" by Save(). Inactive items are still loaded and saved; only
        /// GetActivePrompts() leaves them out.
        /// </summary>
        public bool IsActive { get; set; }

        /// <summary>
        /// Written with ToString(), so it is the enum member name. Load() parses it back by name,
        /// ignoring case.
        /// </summary>
        public AiMode Mode { get; set; }

        /// <summary>
        /// The short label. A null here is saved as an empty element, which Load() reads back as an
        /// empty string, not null.
        /// </summary>
        public string PromptText { get; set; }

        // The full AI prompt
        public string FullText { get; set; }
    }
}
