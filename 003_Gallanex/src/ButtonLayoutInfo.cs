/*
 * Defines an XML-serializable button layout: a root object holding a list of button entries, each
 * with identity, timestamps, event flags, geometry, binding fields and script text. XmlSerializer
 * maps public properties to attributes or elements. Images are stored as Base64 PNG text and
 * exposed through ignored Image properties that convert on every access. The Id is fixed at its
 * first non-empty value, so anything that reads Id before deserialization sets it locks in a fresh
 * Guid and the stored value is then ignored.
 */
using System;
using System.Drawing;
using System.IO;
using System.Xml.Serialization;

[XmlRoot("ButtonLayout")]
public class ButtonLayout
{
    /// <summary>
    /// Because the list uses XmlElement rather than XmlArray, each entry is written as a repeated
    /// Button element directly under the root, with no wrapper element.
    /// </summary>
    [XmlElement("Button")]
    public System.Collections.Generic.List<ButtonLayoutInfo> Buttons { get; set; } = new System.Collections.Generic.List<ButtonLayoutInfo>();
}

public class ButtonLayoutInfo
{
    // ============================================================
    // Identity
    // ============================================================
    private Guid _id;
    [XmlAttribute]
    public Guid Id
    {
        // A new object has an empty Guid until first read, and serializing reads this getter, so
        // every saved entry gets a generated Id even if none was assigned.
        get
        {
            if (_id == Guid.Empty)
                _id = Guid.NewGuid();

            return _id;
        }
        set
        {
            // only allow assignment if currently empty
            if (_id == Guid.Empty)
                _id = value;
        }
    }
    private DateTime _createDate = DateTime.UtcNow;
    [XmlElement]
    public DateTime Create_Date { get; set; } = DateTime.UtcNow;

    /// <summary>
    /// Edit_Date defaults to local time, while Create_Date defaults to UTC.
    /// </summary>
    private DateTime _editDate = DateTime.Now;

    [XmlElement]
    public DateTime Edit_Date
    {
        get => _editDate;
        set => _editDate = value;
    }

    [XmlElement]
    public bool OnNavigate { get; set; }

    [XmlElement]
    public bool IsActive { get; set; }

    // ---------------------------
    // Step 3: Script execution
    // ---------------------------
    [XmlElement]
    public bool IsRunStartup { get; set; }

    [XmlElement]
    public bool IsRunShutdown { get; set; }

    [XmlElement]
    public bool IsActiveFieldChanged { get; set; }

    [XmlElement]
    public bool IsActiveFormClose { get; set; }

    // These are actions for generated layaout event.
    [XmlElement]
    public bool IsActiveFormOpen { get; set; }
    [XmlElement]
    public bool IsRunSchedule { get; set; }
    [XmlElement]
    public string IsRunScheduleFileName { get; set; }

    [XmlElement]
    public int OrderID { get; set; }

    /// <summary>
    /// Serialized as an attribute on the Button element, unlike the other flags, which are child
    /// elements.
    /// </summary>
    [XmlAttribute]
    public bool AIEnabled { get; set; }
    // ---------------------------
    // Button appearance
    // ---------------------------
    [XmlElement]
    public string ButtonImageBase64 { get; set; }

    [XmlIgnore]
    public Image ButtonImage
    {
        get
        {
            // Null or empty text gives a null image without decoding; text that is not valid
            // Base64 makes Convert.FromBase64String throw a FormatException.
            if (string.IsNullOrEmpty(ButtonImageBase64))
                return null;

            byte[] imageBytes = Convert.FromBase64String(ButtonImageBase64);
            // The stream is left open for the image's lifetime, since GDI+ images loaded from a
            // stream generally need that stream open for later use.
            MemoryStream ms = new MemoryStream(imageBytes);
            // Every read decodes again and returns a separate Image instance, so changes to a
            // returned image are not stored until it is assigned back.
            return Image.FromStream(ms);
        }
        set
        {
            // Assigning null clears the stored text, so the getter then returns null too.
            if (value == null)
            {
                ButtonImageBase64 = null;
                return;
            }

            using (MemoryStream ms = new MemoryStream())
            {
                // The image is always re-encoded as PNG, whatever its source format; for example,
                // assigning a JPEG stores PNG bytes, so the source file's bytes are not kept.
                value.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                ButtonImageBase64 = Convert.ToBase64String(ms.ToArray());
            }
        }
    }
    [XmlElement]
    public string PreviewImageBase64 { get; set; }

    [XmlIgnore]
    public Image PreviewImage
    {
        get
        {
            // Same decoding rules as ButtonImage: null or empty gives null, and each read builds a
            // new image from a stream that stays open.
            if (string.IsNullOrEmpty(PreviewImageBase64))
                return null;

            byte[] imageBytes = Convert.FromBase64String(PreviewImageBase64);
            MemoryStream ms = new MemoryStream(imageBytes);
            return Image.FromStream(ms);
        }
        set
        {
            if (value == null)
            {
                PreviewImageBase64 = null;
                return;
            }

            using (MemoryStream ms = new MemoryStream())
            {
                // As with ButtonImage, the stored text is always PNG, whatever format the assigned
                // image had.
                value.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                PreviewImageBase64 = Convert.ToBase64String(ms.ToArray());
            }
        }
    }

    [XmlAttribute]
    public int Left { get; set; } = 0;

    [XmlAttribute]
    public int Top { get; set; } = 0;

    /// <summary>
    /// A new entry is placed at 0,0 with a size of 140 by 40 unless the XML supplies these
    /// attributes.
    /// </summary>
    [XmlAttribute]
    public int Width { get; set; } = 140;

    [XmlAttribute]
    public int Height { get; set; } = 40;

    [XmlAttribute]
    public int ZIndex { get; set; } = 0;

    [XmlAttribute]
    public bool Visible { get; set; } = true;

    [XmlAttribute]
    public bool Locked { get; set; } = false;

    // ---------------------------
    // AI Flowchart binding
    // ---------------------------
    [XmlAttribute]
    public Enumerators.AiDesignMode EventType { get; set; } = Enumerators.AiDesignMode.Button;

    [XmlElement]
    public string EventName { get; set; } = "";

    [XmlElement]
    public string ButtonName { get; set; } = "";

    [XmlElement]
    public string LayoutName { get; set; } = "";

    [XmlElement]
    public string ACTField { get; set; } = "";

    // these are just so we know what the syntax function applies to. USER does not see this stuff. BUT there has to be connection to the record where scripts are coming from
    [XmlElement]
    public string EntityType { get; set; } = "";

    // ---------------------------
    // ACT-specific properties
    [XmlElement]
    public string TableName { get; set; } = "";

    [XmlElement]
    public string TriggerFieldName { get; set; } = "";

    [XmlElement]
    public string DatabaseName { get; set; } = "";

    [XmlElement]
    public Guid UserID { get; set; } = Guid.Empty;

    // ---------------------------
    // Future AI audit / execution
    // ---------------------------
    [XmlElement]
    public string OriginalPrompt { get; set; } = "";

    /// <summary>
    /// New entries serialize this placeholder text rather than an empty string until a script
    /// replaces it.
    /// </summary>
    [XmlElement]
    public string ACTCodeSnippet { get; set; } = "// Add your script here";

    [XmlElement]
    public string FormulaText { get; set; } = "";
    [XmlElement]
    public string FunctionText { get; set; } = "";
    [XmlElement]
    public string ResultsFieldText { get; set; } = "";
    [XmlElement]
    public string OverrideFieldText { get; set; } = "";
    [XmlElement]
    public string RuleCondition { get; set; } = "";
    [XmlElement]
    public string RuleAction { get; set; } = "";

    /// <summary>
    /// Defaults to "CurrentRecord" when the XML has no ExecutionScope element.
    /// </summary>
    [XmlElement]
    public string ExecutionScope { get; set; } = "CurrentRecord";
}
