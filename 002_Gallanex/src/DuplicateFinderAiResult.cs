/*
 * Carries the outcome of an AI duplicate-contact search: a success flag, a message, the SQL text,
 * matched contact ids, and groups that each have one master and scored members. The result classes
 * set every field in their constructors, so a new instance starts with empty strings, false, zero
 * and empty lists rather than nulls. The lowercase Json classes mirror the same shape with
 * JSON-style property names.
 */
using System.Collections.Generic;

public class AiDuplicateOnlineResult
{
    public bool Success { get; set; }
    public string Message { get; set; }
    public string Sql { get; set; }

    public List<string> ContactIds { get; set; }
    public List<AiDuplicateGroup> Groups { get; set; }

    public AiDuplicateOnlineResult()
    {
        Success = false;
        Message = "";
        Sql = "";
        ContactIds = new List<string>();
        Groups = new List<AiDuplicateGroup>();
    }
}

public class AiDuplicateGroup
{
    public string GroupId { get; set; }
    public string MasterContactId { get; set; }
    public List<AiDuplicateGroupMember> Members { get; set; }

    public AiDuplicateGroup()
    {
        GroupId = "";
        MasterContactId = "";
        Members = new List<AiDuplicateGroupMember>();
    }
}

public class AiDuplicateGroupMember
{
    public string ContactId { get; set; }
    public bool IsMaster { get; set; }
    public int Score { get; set; }
    public string Reason { get; set; }

    public AiDuplicateGroupMember()
    {
        ContactId = "";
        IsMaster = false;
        Score = 0;
        Reason = "";
    }
}

/// <summary>
/// Unlike the result classes, the Json classes have no constructors. An instance built without a
/// groups or members value holds null rather than an empty list.
/// </summary>
public class AiDuplicateOnlineJson
{
    public List<AiDuplicateOnlineJsonGroup> groups { get; set; }
}

public class AiDuplicateOnlineJsonGroup
{
    public string groupId { get; set; }
    public string masterContactId { get; set; }
    public List<AiDuplicateOnlineJsonMember> members { get; set; }
}

public class AiDuplicateOnlineJsonMember
{
    public string contactId { get; set; }
    public bool isMaster { get; set; }
    public int score { get; set; }
    public string reason { get; set; }
}
