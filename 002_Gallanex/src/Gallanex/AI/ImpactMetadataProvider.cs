/*
 * Turns the host framework's field descriptors into a cache of field metadata, then renders text
 * from it: SQL schema listings, join patterns, typed get and set snippets, and a list of public
 * static `Script` helper methods. `Warm` fills the cache once, under a lock. It stores one
 * case-insensitive field dictionary per entity name: six entities come from host descriptors and
 * the activity entity comes from a fixed list. The readers (`GetAll`, `Get`, `BuildSqlSchema`,
 * `BuildStrictExecutionRules`) look entities up in that cache. Only `GetAll` fills the cache
 * itself, so the others return empty or null results until `Warm` has run.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Text;
using Act.Framework;
using Act.Framework.ComponentModel;
using Act.Framework.CustomEntities;
using Act.Framework.Database;
using Act.Framework.MutableEntities;
using Act.Framework.ObjectBuilders;
using Gallanex.AI.Common;

namespace Gallanex.AI
{
    /// <summary>
    /// Owns the field-metadata cache for one framework instance and builds every text and table
    /// view over it.
    /// </summary>
    public sealed class ImpactMetadataProvider
    {
        /// <summary>
        /// Source of the contact, company, group, opportunity, note and history field descriptors
        /// read by `Warm`.
        /// </summary>
        private readonly ActFramework _hostFramework;
        /// <summary>
        /// Outer key is the entity name and inner key is the field display name; both compare
        /// ordinal and ignore case, so "contact" and "CONTACT" reach the same dictionary.
        /// </summary>
        private readonly Dictionary<string, Dictionary<string, ImpactFieldMetadata>> _cache = new Dictionary<string, Dictionary<string, ImpactFieldMetadata>>(StringComparer.OrdinalIgnoreCase);
        /// <summary>
        /// Taken only by `Warm`; the other cache readers do not lock.
        /// </summary>
        private readonly object _lock = new object();

        public ImpactMetadataProvider(ActFramework framework)
        {
            _hostFramework = framework;
        }
        /// <summary>
        /// Fills the cache once: if any entity is already present, the call returns at once, so
        /// calling it again later never refreshes changed descriptors.
        /// </summary>
        public void Warm()
        {
            lock (_lock)
            {
                if (_cache.Count > 0) return;

                // Keys come from enum member names that are already upper case, so the cache holds
                // CONTACT, COMPANY, GROUP, OPPORTUNITY, ACTIVITY, NOTE and HISTORY.
                BuildMutableEntity(nameof(SearchRecordType.CONTACT).ToUpperInvariant(), _hostFramework.Contacts.GetFieldDescriptors());
                BuildMutableEntity(nameof(SearchRecordType.COMPANY).ToUpperInvariant(), _hostFramework.Companies.GetFieldDescriptors());
                BuildMutableEntity(nameof(SearchRecordType.GROUP).ToUpperInvariant(), _hostFramework.Groups.GetFieldDescriptors());
                BuildMutableEntity(nameof(SearchRecordType.OPPORTUNITY).ToUpperInvariant(), _hostFramework.Opportunities.GetFieldDescriptors());

                // The activity entity is not read from host descriptors; its fields come from a
                // hand-written list.
                BuildActivityEntity();

                // System entities
                BuildMutableEntity(nameof(SearchRecordType.NOTE).ToUpperInvariant(), _hostFramework.Notes.GetFieldDescriptors());
                BuildMutableEntity(nameof(SearchRecordType.HISTORY).ToUpperInvariant(), _hostFramework.Histories.GetFieldDescriptors());
            }
        }
        /// <summary>
        /// Convenience overload with a fresh used set, so it returns the base alias with no numeric
        /// suffix.
        /// </summary>
        public static string GetAlias(string entity)
        {
            return GetAlias(entity, new HashSet<string>());
        }
        /// <summary>
        /// Maps an entity name to a short SQL table alias and records it in `used`, adding a
        /// numeric suffix when the alias is already taken.
        /// </summary>
        public static string GetAlias(string entity, HashSet<string> used)
        {
            // Blank or null input gets the fixed alias "x" and is not added to `used`.
            if (string.IsNullOrWhiteSpace(entity)) return "x";

            // Upper-cased so that mixed-case input such as "Contact" still matches the upper-case
            // case labels.
            entity = entity.ToUpper();

            string baseAlias;

            switch (entity)
            {
                case nameof(SearchRecordType.CONTACT):
                    baseAlias = "c"; break;

                case nameof(SearchRecordType.COMPANY):
                    baseAlias = "co"; break;

                case nameof(SearchRecordType.OPPORTUNITY):
                    baseAlias = "o"; break;

                case nameof(SearchRecordType.ACTIVITY):
                    baseAlias = "a"; break;

                case nameof(SearchRecordType.GROUP):
                    baseAlias = "g"; break;

                case nameof(SearchRecordType.NOTE):
                    baseAlias = "n"; break;

                case nameof(SearchRecordType.HISTORY):
                    baseAlias = "h"; break;

                default:
                    // Unknown entities fall back to their first letter in lower case; for example
                    // "TASK" becomes "t".
                    baseAlias = entity.Substring(0, 1).ToLower();
                    break;
            }

            string alias = baseAlias;
            int i = 1;

            // Suffixes count up from 1: with "c" already used the result is "c1"; with "c" and
            // "c1" both used it is "c2".
            while (used.Contains(alias))
            {
                alias = baseAlias + i;
                i++;
            }

            // The chosen alias is recorded so the next call that shares the same set gets a
            // different one.
            used.Add(alias);
            return alias;
        }
        /// <summary>
        /// Lists the host's custom sub-entities as upper-cased names, each with a "Custom-" display
        /// label and a primary key name formed from the name plus the ID column suffix.
        /// </summary>
        public List<CustomEntityInfo> GetCustomEntities()
        {
            var list = new List<CustomEntityInfo>();

            foreach (CustomEntityDescriptor cd in _hostFramework.CustomEntities.GetCustomSubEntities())
            {
                // Skip known internal relation bridge tables
                if (cd.Name.ToUpper().StartsWith("GALLANEX_RELATION"))
                    continue;
                // Names with this prefix are skipped as well; both prefix checks run on the
                // upper-cased name, so they ignore case.
                if (cd.Name.ToUpper().StartsWith("TOOLKITEXTENDED_"))
                    continue;

                string name = cd.Name.ToUpper();

                list.Add(new CustomEntityInfo()
                {
                    Name = name,
                    DisplayName = "Custom-" + cd.DisplayName,
                    PrimaryKey = name + SearchColumnName.ID
                });
            }

            return list;
        }
        /// <summary>
        /// Renders one text block per relationship from `GetRelationships`, and each block holds
        /// the JOIN clauses that link the parent to the child.
        /// </summary>
        public string BuildJoinRules()
        {
            var relationships = GetRelationships();

            var sb = new StringBuilder();

            sb.AppendLine("============================================================");
            sb.AppendLine("JOIN PATTERNS (STRICT)");
            sb.AppendLine("============================================================");

            foreach (var r in relationships)
            {
                // Each call gets its own used set, so aliases are never deduplicated across
                // relationships. The bridge alias is the whole bridge table name, lower-cased, so
                // each bridge gets its own alias, distinct from the short entity aliases.
                string parentAlias = GetAlias(r.ParentEntity);
                string childAlias = GetAlias(r.ChildEntity);

                if (r.IsManyToMany)
                {
                    // The bridge table's alias is its own name in lower case; for CONTACT_ACTIVITY
                    // the lines read "JOIN CONTACT_ACTIVITY contact_activity ON
                    // contact_activity.CONTACTID = c.CONTACTID", then "JOIN ACTIVITY a ON
                    // a.ACTIVITYID = contact_activity.ACTIVITYID".
                    string bridgeAlias = r.BridgeTable.ToLower();

                    sb.AppendLine($"{r.ParentEntity} → {r.ChildEntity}:");

                    sb.AppendLine(
                        $"JOIN {r.BridgeTable} {bridgeAlias} ON {bridgeAlias}.{r.ParentKey} = {parentAlias}.{r.ParentKey}");

                    sb.AppendLine(
                        $"JOIN {r.ChildEntity} {childAlias} ON {childAlias}.{r.ChildKey} = {bridgeAlias}.{r.ChildKey}");
                }
                else
                {
                    sb.AppendLine($"{r.ParentEntity} → {r.ChildEntity}:");

                    // Direct joins use the parent key on both sides; CONTACT to COMPANY yields
                    // "JOIN COMPANY co ON co.COMPANYID = c.COMPANYID".
                    sb.AppendLine(
                        $"JOIN {r.ChildEntity} {childAlias} ON {childAlias}.{r.ParentKey} = {parentAlias}.{r.ParentKey}");
                }

                sb.AppendLine();
            }

            return sb.ToString();
        }
        /// <summary>
        /// Builds a new list on each call from fixed data: two direct links and five links through
        /// a bridge table. A link counts as many-to-many exactly when `BridgeTable` is set.
        /// </summary>
        public List<SqlRelationship> GetRelationships()
        {
            return new List<SqlRelationship>
                {
                    // DIRECT (1:Many via child side key)
                    new SqlRelationship
                    {
                        // Entity names here are the enum member names, which is the same form that
                        // `GetAlias` and the cache keys use.
                        ParentEntity = nameof(SearchRecordType.CONTACT),
                        ChildEntity = nameof(SearchRecordType.COMPANY),
                        BridgeTable = null,
                        ParentKey = "COMPANYID",
                        ChildKey = "COMPANYID"
                    },

                    new SqlRelationship
                    {
                        ParentEntity = nameof(SearchRecordType.ACTIVITY),
                        ChildEntity = nameof(SearchRecordType.OPPORTUNITY),
                        BridgeTable = null,
                        ParentKey = "OPPORTUNITYID",
                        ChildKey = "OPPORTUNITYID"
                    },

                    // MANY-TO-MANY
                    new SqlRelationship
                    {
                        ParentEntity = nameof(SearchRecordType.CONTACT),
                        ChildEntity = nameof(SearchRecordType.ACTIVITY),
                        BridgeTable = "CONTACT_ACTIVITY",
                        ParentKey = "CONTACTID",
                        ChildKey = "ACTIVITYID"
                    },

                    new SqlRelationship
                    {
                        ParentEntity = nameof(SearchRecordType.CONTACT),
                        ChildEntity = nameof(SearchRecordType.NOTE),
                        BridgeTable = "CONTACT_NOTE",
                        ParentKey = "CONTACTID",
                        ChildKey = "NOTEID"
                    },

                    new SqlRelationship
                    {
                        ParentEntity = nameof(SearchRecordType.CONTACT),
                        ChildEntity = nameof(SearchRecordType.HISTORY),
                        BridgeTable = "CONTACT_HISTORY",
                        ParentKey = "CONTACTID",
                        ChildKey = "HISTORYID"
                    },

                    new SqlRelationship
                    {
                        ParentEntity = nameof(SearchRecordType.CONTACT),
                        ChildEntity = nameof(SearchRecordType.OPPORTUNITY),
                        BridgeTable = "CONTACT_OPPORTUNITY",
                        ParentKey = "CONTACTID",
                        ChildKey = "OPPORTUNITYID"
                    },

                    new SqlRelationship
                    {
                        ParentEntity = nameof(SearchRecordType.CONTACT),
                        ChildEntity = nameof(SearchRecordType.GROUP),
                        BridgeTable = "CONTACT_GROUP",
                        ParentKey = "CONTACTID",
                        ChildKey = "GROUPID"
                    }
                };
        }

        // MODEL FIELD TABLES
        public DataTable GetFieldTable(string entity)
        {
            // Produces a two-column table with the display name and the field type name, one row
            // per cached field of the entity.
            var dt = new DataTable("Fields");
            dt.Columns.Add("Field", typeof(string));
            dt.Columns.Add("DataType", typeof(string));

            // This call fills the cache on first use; an unknown entity yields an empty table
            // instead of an error.
            var fields = GetAll(entity);

            foreach (var f in fields)
            {
                var r = dt.NewRow();

                r["Field"] = f.DisplayName;
                r["DataType"] = f.ActType.ToString();

                dt.Rows.Add(r);
            }

            return dt;
        }
        /// <summary>
        /// The only reader that fills an empty cache before looking up; an unknown entity gives an
        /// empty sequence, never null.
        /// </summary>
        public IEnumerable<ImpactFieldMetadata> GetAll(string entity)
        {
            if (_cache.Count == 0)
            {
                Warm();
            }

            // The lookup ignores case because of the outer dictionary's comparer.
            if (_cache.TryGetValue(entity, out var dict))
                return dict.Values;

            return Enumerable.Empty<ImpactFieldMetadata>();
        }
        /// <summary>
        /// Looks up one field by entity and display name, both ignoring case. It does not fill the
        /// cache, so it returns null before `Warm` has run, and also for an unknown entity or
        /// field.
        /// </summary>
        public ImpactFieldMetadata Get(string entity, string displayName)
        {
            if (_cache.TryGetValue(entity, out var dict) &&
                dict.TryGetValue(displayName, out var md))
                return md;

            return null;
        }
        /// <summary>
        /// Returns a typed read snippet for one field, or an empty string when the field is not
        /// cached.
        /// </summary>
        public string GenerateGetCode(string entity, string displayName)
        {
            var md = Get(entity, displayName);
            if (md == null) return string.Empty;

            // The pattern's placeholders take the safe name, then the entity exactly as the caller
            // typed it, then the display name; a Date field "Birth Date" on CONTACT gives a
            // `DateTime _BirthDate` declaration followed by a `TryParse` of
            // `GetValue("CONTACT","Birth Date")`.
            return string.Format(md.ParsePattern,
                md.SafeName,
                entity,
                md.DisplayName);
        }
        /// <summary>
        /// Uses reflection to list the public static methods of the `Script` type that start with
        /// the allowed action verbs. For each method name it writes a header, every overload's
        /// signature and usage line, and the preferred overload as a ready-to-call example.
        /// </summary>
        public string BuildCanonicalMethodsRulesFromScriptType()
        {
            var type = typeof(Gallanex.Common.Data.Script);
            var methods = type.GetMethods(BindingFlags.Public | BindingFlags.Static);

            var sb = new StringBuilder();

            sb.AppendLine("SCRIPT HELPER API CONTRACT");
            sb.AppendLine("Use only methods from the Script class when performing create/open/edit/attach/show actions.");
            sb.AppendLine("Never invent helper stubs such as CreateContact(); or CreateActivity();");
            sb.AppendLine("Always call Script.<MethodName>(...) using an existing public shared method.");
            sb.AppendLine();

            // Methods are sorted by name and then by parameter count before grouping; `GroupBy`
            // keeps that order, so groups come out by name and each group's overloads run from
            // fewest to most parameters.
            var groups = methods
                .Where(m => IsRelevantScriptMethod(m))
                .OrderBy(m => m.Name)
                .ThenBy(m => m.GetParameters().Length)
                .GroupBy(m => m.Name);

            foreach (var group in groups)
            {
                sb.AppendLine("------------------------------------------------------------");
                sb.AppendLine(group.Key.ToUpperInvariant());
                sb.AppendLine("------------------------------------------------------------");

                foreach (var m in group)
                {
                    sb.AppendLine(BuildMethodSignatureLine(m));
                    sb.AppendLine(BuildMethodUsageLine(m));
                }

                // Each group holds at least one method, so an overload is always chosen here.
                var preferred = SelectPreferredOverload(group.ToList());
                if (preferred != null)
                {
                    sb.AppendLine("Preferred canonical form:");
                    sb.AppendLine(BuildCanonicalUsageExample(preferred));
                }

                sb.AppendLine();
            }

            return sb.ToString();
        }
        /// <summary>
        /// Keeps methods whose name begins with one of eight action prefixes, ignoring case; it
        /// tests only the prefix, not the whole name.
        /// </summary>
        private static bool IsRelevantScriptMethod(MethodInfo method)
        {
            string name = method.Name;

            if (name.StartsWith("Create", StringComparison.OrdinalIgnoreCase)) return true;
            if (name.StartsWith("Open", StringComparison.OrdinalIgnoreCase)) return true;
            if (name.StartsWith("Show", StringComparison.OrdinalIgnoreCase)) return true;
            if (name.StartsWith("Edit", StringComparison.OrdinalIgnoreCase)) return true;
            if (name.StartsWith("Attach", StringComparison.OrdinalIgnoreCase)) return true;
            if (name.StartsWith("Add", StringComparison.OrdinalIgnoreCase)) return true;
            if (name.StartsWith("Schedule", StringComparison.OrdinalIgnoreCase)) return true;
            if (name.StartsWith("Duplicate", StringComparison.OrdinalIgnoreCase)) return true;

            return false;
        }
        /// <summary>
        /// Formats a signature: a method with parameters (string details, int priority) that
        /// returns bool gives "Script.Name(string details, int priority) -&gt; bool".
        /// </summary>
        private static string BuildMethodSignatureLine(MethodInfo method)
        {
            var parameters = method.GetParameters();

            var paramParts = new List<string>();
            foreach (var p in parameters)
            {
                string typeName = GetFriendlyTypeName(p.ParameterType);
                paramParts.Add(typeName + " " + p.Name);
            }

            return "Script." + method.Name +
                   "(" + string.Join(", ", paramParts) + ")" +
                   " -> " + GetFriendlyTypeName(method.ReturnType);
        }
        /// <summary>
        /// Picks a hint by exact method name, ignoring case; every overload that shares a name gets
        /// the same hint.
        /// </summary>
        private static string BuildMethodUsageLine(MethodInfo method)
        {
            string name = method.Name;

            if (name.Equals("CreateContact", StringComparison.OrdinalIgnoreCase))
                return "Use when the user asks to create a contact.";

            if (name.Equals("CreateCompany", StringComparison.OrdinalIgnoreCase))
                return "Use when the user asks to create a company.";

            if (name.Equals("CreateGroup", StringComparison.OrdinalIgnoreCase))
                return "Use when the user asks to create a group.";

            if (name.Equals("CreateOpportunity", StringComparison.OrdinalIgnoreCase))
                return "Use when the user asks to create an opportunity.";

            if (name.Equals("CreateActivity", StringComparison.OrdinalIgnoreCase))
                return "Use when the user asks to create an activity.";

            if (name.Equals("ScheduleActivity", StringComparison.OrdinalIgnoreCase))
                return "Use when the user asks to schedule or open an activity.";

            if (name.Equals("CreateHistory", StringComparison.OrdinalIgnoreCase))
                return "Use when the user asks to create history.";

            if (name.Equals("CreateNote", StringComparison.OrdinalIgnoreCase))
                return "Use when the user asks to create a note.";

            if (name.Equals("CreateCustom", StringComparison.OrdinalIgnoreCase))
                return "Use when the user asks to create a custom subentity record.";

            // Any other matching method gets this generic hint.
            return "Use this existing Script helper when the requested action matches.";
        }
        /// <summary>
        /// Prefers an overload whose only parameter is named HostApplication, then one whose first
        /// parameter has that name, and otherwise the one with the fewest parameters.
        /// </summary>
        private static MethodInfo SelectPreferredOverload(List<MethodInfo> methods)
        {
            foreach (var m in methods)
            {
                var ps = m.GetParameters();
                // The name comparison ignores case, so a parameter named "hostApplication" also
                // qualifies.
                if (ps.Length == 1 && ps[0].Name.Equals("HostApplication", StringComparison.OrdinalIgnoreCase))
                    return m;
            }

            foreach (var m in methods)
            {
                var ps = m.GetParameters();
                if (ps.Length >= 1 && ps[0].Name.Equals("HostApplication", StringComparison.OrdinalIgnoreCase))
                    return m;
            }

            // `OrderBy` is stable and the list is already sorted by parameter count, so ties keep
            // the first overload in the list.
            return methods.OrderBy(m => m.GetParameters().Length).FirstOrDefault();
        }
        /// <summary>
        /// Builds a call statement with a sample argument for each parameter, in declaration order,
        /// ending with a semicolon.
        /// </summary>
        private static string BuildCanonicalUsageExample(MethodInfo method)
        {
            var parameters = method.GetParameters();

            var args = new List<string>();
            foreach (var p in parameters)
            {
                args.Add(GetCanonicalArgumentExample(p));
            }

            return "Script." + method.Name + "(" + string.Join(", ", args) + ");";
        }
        /// <summary>
        /// Chooses a sample argument from the parameter's name and type; the checks run in order,
        /// and the first match wins.
        /// </summary>
        private static string GetCanonicalArgumentExample(ParameterInfo p)
        {
            string name = p.Name ?? "";
            Type type = p.ParameterType;

            // The HostApplication name check runs before any type check, so that parameter is
            // always passed by name whatever its type.
            if (name.Equals("HostApplication", StringComparison.OrdinalIgnoreCase))
                return "HostApplication";

            if (type == typeof(string))
            {
                // Substring test, ignoring case: a string parameter such as "activityType" gets
                // "Call", and this check wins over the later name checks.
                if (name.IndexOf("type", StringComparison.OrdinalIgnoreCase) >= 0) return "\"Call\"";
                if (name.IndexOf("details", StringComparison.OrdinalIgnoreCase) >= 0) return "\"\"";
                if (name.IndexOf("regarding", StringComparison.OrdinalIgnoreCase) >= 0) return "\"\"";
                if (name.IndexOf("priority", StringComparison.OrdinalIgnoreCase) >= 0) return "\"\"";
                if (name.IndexOf("location", StringComparison.OrdinalIgnoreCase) >= 0) return "\"\"";
                if (name.IndexOf("tableName", StringComparison.OrdinalIgnoreCase) >= 0) return "\"TableName\"";
                return "\"\"";
            }

            // Non-string samples: bool gives false, int gives 0, DateTime or nullable DateTime
            // gives DateTime.Now.
            if (type == typeof(bool)) return "false";
            if (type == typeof(int) || type == typeof(Int32)) return "0";
            if (type == typeof(DateTime)) return "DateTime.Now";
            if (type == typeof(DateTime?)) return "DateTime.Now";

            // Every other type, including decimal and enums, gets the literal null.
            return "null";
        }
        /// <summary>
        /// Short names for five common types; any other type prints its full name, for example long
        /// prints as "System.Int64".
        /// </summary>
        private static string GetFriendlyTypeName(Type type)
        {
            if (type == typeof(void)) return "void";
            if (type == typeof(string)) return "string";
            if (type == typeof(bool)) return "bool";
            if (type == typeof(int)) return "int";
            if (type == typeof(DateTime)) return "DateTime";

            // Generic parameter types have no full name, so their plain name is used instead.
            return type.FullName ?? type.Name;
        }
        /// <summary>
        /// Lists an entity's SQL columns with SQL-style type names and marks columns whose display
        /// name looks like a known entity key.
        /// </summary>
        public string BuildSqlSchema(string entity)
        {
            if (string.IsNullOrWhiteSpace(entity)) return string.Empty;

            entity = entity.ToUpperInvariant();

            // Entity input is upper-cased first, but the cache is not filled here, so this returns
            // empty until `Warm` has run.
            if (!_cache.ContainsKey(entity)) return string.Empty;

            var sb = new StringBuilder();

            sb.AppendLine(entity);
            sb.AppendLine("----------------------------------");

            // Drops fields with no SQL name, names starting with VWT_, and names containing
            // ACCESS, ICON or IMAGE in any case, then sorts the rest by SQL name.
            var fields = _cache[entity].Values
                .Where(f => !string.IsNullOrWhiteSpace(f.SqlName))
                
                .Where(f =>
                    !f.SqlName.StartsWith("VWT_", StringComparison.OrdinalIgnoreCase) &&
                    f.SqlName.IndexOf("ACCESS", StringComparison.OrdinalIgnoreCase) < 0 &&
                    f.SqlName.IndexOf("ICON", StringComparison.OrdinalIgnoreCase) < 0 &&
                    f.SqlName.IndexOf("IMAGE", StringComparison.OrdinalIgnoreCase) < 0)

                .OrderBy(f => f.SqlName);

            foreach (var f in fields)
            {
                string type = MapToSqlType(f.ActType);

                string col = f.SqlName;

                sb.AppendLine($"{col} ({type})");

                // FK detection by field name pattern
                var fk = GetForeignKeyTarget(f.DisplayName);
                // The foreign-key target comes from the display name, not the SQL name: "Company
                // ID" gives COMPANYID, which prints "  → FK to COMPANY".
                if (!string.IsNullOrWhiteSpace(fk))
                {
                    sb.AppendLine($"  → FK to {fk}");
                }
            }

            sb.AppendLine();

            return sb.ToString();
        }
        /// <summary>
        /// Turns one entity's descriptors into a field dictionary and stores it under the entity
        /// key, replacing any earlier dictionary for that key.
        /// </summary>
        private void BuildMutableEntity(string entity, IEnumerable<DBFieldDescriptor> fields)
        {
            var dict = new Dictionary<string, ImpactFieldMetadata>(
                StringComparer.OrdinalIgnoreCase
            );

            foreach (var f in fields)
            {
                // The C# type name and the read snippet depend only on the field's data type.
                var mapping = MapType(f.ACTFieldType);

                // DISPLAY NAME
                string displayName =
                    !string.IsNullOrWhiteSpace(f.DisplayName)
                        ? f.DisplayName.Trim()
                        : f.Name?.Trim();

                string internalName = null;
                string sqlName = null;

                // For these descriptors a non-blank alias is used as the SQL name without
                // trimming; otherwise the trimmed column name is used.
                if (f is MutableEntityFieldDescriptor mef)
                {
                    sqlName =
                        !string.IsNullOrWhiteSpace(mef.Alias)
                            ? mef.Alias
                            : mef.ColumnName?.Trim();

                    internalName = mef.Alias;
                }
                else if (f is DBFieldDescriptor dbf)
                {
                    // SQL schema → ColumnName is authoritative
                    sqlName = dbf.ColumnName?.Trim();

                    // Plain descriptors always use the trimmed column name as the SQL name.
                    internalName = dbf.ColumnName;


                } else
                {
                    System.Windows.Forms.MessageBox.Show("Unknown field type", "Impact AI Studio");
                }

                // Provider nomenclature mapping
                switch (sqlName)
                {
                    // Renames four SQL names; the match is exact and case-sensitive, so "EDITDATE"
                    // becomes "EDIT_DATE", the same name the hand-built activity list uses.
                    case "EDITDATE":
                        sqlName = "EDIT_DATE";
                        break;
                    case "CREATEDATE":
                        sqlName = "CREATE_DATE";
                        break;
                    case "RECORDCREATOR":
                        sqlName = "RECORD_CREATOR";
                        break;
                    case "RECORDMANAGER":
                        sqlName = "RECORD_MANAGER";
                        break;
                }

                // Fields without a usable display name or SQL name are left out of the cache.
                if (string.IsNullOrWhiteSpace(displayName)
                 || string.IsNullOrWhiteSpace(sqlName))
                    continue;

                var md = new ImpactFieldMetadata(
                    entity,
                    displayName,      // API name
                    sqlName,      // SQL name
                    f.ACTFieldType,
                    mapping.CSharpType,
                    mapping.ParsePattern,
                    f.IsReadOnly
                );

                // When two descriptors share a display name, ignoring case, the first one is kept.
                if (!dict.ContainsKey(displayName))
                {
                    dict[displayName] = md;
                }
            }

            _cache[entity] = dict;
        }
        /// <summary>
        /// Builds the ACTIVITY entry from a fixed list of 13 fields, all marked writable.
        /// </summary>
        private void BuildActivityEntity()
        {
            var dict = new Dictionary<string, ImpactFieldMetadata>(StringComparer.OrdinalIgnoreCase);

            // Unlike `BuildMutableEntity`, this helper overwrites an entry when a display name
            // repeats.
            void Add(string name, string sqlName, FieldDataType type)
            {
                var mapping = MapType(type);

                var md = new ImpactFieldMetadata(
                    nameof(SearchRecordType.ACTIVITY),
                    name,
                    sqlName,
                    type,
                    mapping.CSharpType,
                    mapping.ParsePattern,
                    isReadOnly: false
                );

                dict[name] = md;
            }

            // Each entry gives the display name, the SQL column name and the data type; the data
            // type chooses the C# type and the read snippet.
            Add("Activity Type", "ACTIVITY_TYPE", FieldDataType.String);
            Add("Activity ID", "ACTIVITYID", FieldDataType.String);
            Add("Details", "DETAILS", FieldDataType.String);
            Add("Regarding", "REGARDING", FieldDataType.String);
            Add("Location", "LOCATION", FieldDataType.String);
            Add("Priority", "PRIORITY", FieldDataType.Integer);
            Add("Start Date", "START_DATE_TIME", FieldDataType.Date);
            Add("End Date", "END_DATE_TIME", FieldDataType.Date);
            Add("Duration", "DURATION", FieldDataType.Integer);
            Add("Lead Minutes", "LEAD_MINUTES", FieldDataType.Integer);
            Add("Is Cleared", "IS_CLEARED", FieldDataType.Boolean);
            Add("Is Private", "IS_PRIVATE", FieldDataType.Boolean);
            Add("Edit Date", "EDIT_DATE", FieldDataType.Date);

            _cache[nameof(SearchRecordType.ACTIVITY)] = dict;
        }
        /// <summary>
        /// Returns a sample `SetValue` call for one field, or an empty string when the field is not
        /// cached.
        /// </summary>
        public string GenerateSetCode(string entity, string displayName)
        {
            var md = Get(entity, displayName);
            if (md == null) return string.Empty;

            // Never generate SetValue for read-only fields
            if (md.IsReadOnly) return string.Empty;

            // The sample value depends on the C# type: 0m, 0, false, DateTime.Now, or the text
            // "NewValue" for strings; a DateTime field "Birth Date" on CONTACT gives
            // `SetValue("CONTACT","Birth Date", DateTime.Now);`.
            switch (md.CSharpType)
            {
                case "decimal": return "SetValue(\"" + entity + "\",\"" + displayName + "\", 0m);";

                case "int": return "SetValue(\"" + entity + "\",\"" + displayName + "\", 0);";

                case "bool": return "SetValue(\"" + entity + "\",\"" + displayName + "\", false);";

                case "DateTime": return "SetValue(\"" + entity + "\",\"" + displayName + "\", DateTime.Now);";

                default: return "SetValue(\"" + entity + "\",\"" + displayName + "\", \"NewValue\");";
            }
        }
        /// <summary>
        /// Writes a block for each cached field of the entity, with its name, data type,
        /// writability and typed read snippet; an entity that is not cached gives an empty string.
        /// </summary>
        public string BuildStrictExecutionRules(string entity)
        {
            // The lookup ignores case but does not fill the cache.
            if (!_cache.ContainsKey(entity)) return string.Empty;

            var sb = new StringBuilder();
            sb.AppendLine("STRICT FIELD TYPE DEFINITIONS:");
            sb.AppendLine();

            foreach (var f in _cache[entity].Values)
            {
                sb.AppendLine("Field: " + f.DisplayName);
                sb.AppendLine("ACT Type: " + f.ActType);
                sb.AppendLine("Writable: " + (!f.IsReadOnly));

                // This is the same formatting as `GenerateGetCode`: safe name, then entity, then
                // display name.
                sb.AppendLine(string.Format(
                    f.ParsePattern,
                    f.SafeName,
                    entity,
                    f.DisplayName));

                sb.AppendLine();
            }

            return sb.ToString();
        }
        /// <summary>
        /// Maps a host data type to a C# type name and a read snippet, in which {0} is the safe
        /// name behind an underscore, {1} the entity and {2} the display name.
        /// </summary>
        private TypeMapping MapType(FieldDataType type)
        {
            switch (type)
            {
                case FieldDataType.Float:
                case FieldDataType.Double:

                    // Float and Double both map to decimal; the doubled quotes in the verbatim
                    // string produce literal quote marks in the snippet.
                    return new TypeMapping
                    {
                        CSharpType = "decimal",
                        ParsePattern =
@"decimal _{0} = 0m;
decimal.TryParse(GetValue(""{1}"",""{2}"").ToString(), out _{0});"
                    };

                // If the parse fails, the variable ends up 0 in the integer snippet, just as in
                // the decimal one.
                case FieldDataType.Integer:

                    return new TypeMapping
                    {
                        CSharpType = "int",
                        ParsePattern =
@"int _{0} = 0;
int.TryParse(GetValue(""{1}"",""{2}"").ToString(), out _{0});"
                    };

                case FieldDataType.Boolean:

                    return new TypeMapping
                    {
                        CSharpType = "bool",
                        ParsePattern =
@"bool _{0} = false;
bool.TryParse(GetValue(""{1}"",""{2}"").ToString(), out _{0});"
                    };

                // All three date types share one snippet; if the parse fails, the variable holds
                // DateTime.MinValue.
                case FieldDataType.Date:
                case FieldDataType.DateTime:
                case FieldDataType.DateTimeTz:

                    return new TypeMapping
                    {
                        CSharpType = "DateTime",
                        ParsePattern =
@"DateTime _{0} = DateTime.MinValue;
DateTime.TryParse(GetValue(""{1}"",""{2}"").ToString(), out _{0});"
                    };

                // Every other data type is read as plain text, with no parse step.
                default:

                    return new TypeMapping
                    {
                        CSharpType = "string",
                        ParsePattern =
@"string _{0} = GetValue(""{1}"",""{2}"").ToString();"
                    };
            }
        }
        /// <summary>
        /// Returns an entity name when the display name, with spaces removed and upper-cased,
        /// equals one of seven key names, and returns null otherwise.
        /// </summary>
        private string GetForeignKeyTarget(string displayName)
        {
            if (string.IsNullOrWhiteSpace(displayName)) return null;

            // "Contact ID" becomes CONTACTID and matches, while "Primary Contact ID" becomes
            // PRIMARYCONTACTID and does not match.
            string sql = displayName.Replace(" ", "").ToUpperInvariant();

            // strict mapping based on naming convention
            // XXXID → XXX entity

            switch (sql)
            {
                case "CONTACTID":
                    return "CONTACT";

                case "COMPANYID":
                    return "COMPANY";

                case "OPPORTUNITYID":
                    return "OPPORTUNITY";

                case "GROUPID":
                    return "GROUP";

                case "ACTIVITYID":
                    return "ACTIVITY";

                case "NOTEID":
                    return "NOTE";

                case "HISTORYID":
                    return "HISTORY";
            }

            return null;
        }
        /// <summary>
        /// Groups data types the same way `MapType` does, but returns SQL type names.
        /// </summary>
        private string MapToSqlType(FieldDataType type)
        {
            switch (type)
            {
                case FieldDataType.Float:
                case FieldDataType.Double:
                    return "decimal";

                case FieldDataType.Integer:
                    return "int";

                case FieldDataType.Boolean:
                    return "bit";

                case FieldDataType.Date:
                case FieldDataType.DateTime:
                case FieldDataType.DateTimeTz:
                    return "datetime";

                default:
                    return "nvarchar";
            }
        }

        /// <summary>
        /// One join between two entities; the key names are column names used on both sides of a
        /// join.
        /// </summary>
        public class SqlRelationship
        {
            public string ParentEntity { get; set; }
            public string ChildEntity { get; set; }
            public string BridgeTable { get; set; }
            public string ParentKey { get; set; }
            public string ChildKey { get; set; }

            /// <summary>
            /// Any non-empty bridge table name makes the relationship a two-step join through that
            /// table.
            /// </summary>
            public bool IsManyToMany => !string.IsNullOrEmpty(BridgeTable);
        }
        /// <summary>
        /// Describes a custom sub-entity as returned by `GetCustomEntities`.
        /// </summary>
        public class CustomEntityInfo
        {
            public string Name { get; set; }
            public string DisplayName { get; set; }
            public string PrimaryKey { get; set; }
        }
        /// <summary>
        /// The result of `MapType`: a C# type name and a read snippet with three format
        /// placeholders.
        /// </summary>
        private class TypeMapping
        {
            public string CSharpType;
            public string ParsePattern;
        }
        /// <summary>
        /// Metadata for one field; everything except `SqlName` is fixed by the constructor.
        /// </summary>
        public sealed class ImpactFieldMetadata
        {
            public string Entity { get; private set; }
            public string DisplayName { get; private set; }
            /// <summary>
            /// The only property with a public setter, so callers can change the SQL name after
            /// creation.
            /// </summary>
            public string SqlName { get; set; }
            public string InternalName { get; private set; }
            public FieldDataType ActType { get; private set; }
            public string CSharpType { get; private set; }
            public string ParsePattern { get; private set; }
            public string SafeName { get; private set; }
            public bool IsReadOnly { get; private set; }

            public ImpactFieldMetadata(
                string entity,
                string displayName,
                string sqlName,
                FieldDataType actType,
                string csharpType,
                string parsePattern,
                bool isReadOnly)
            {
                Entity = entity;
                DisplayName = displayName;
                SqlName = sqlName;
                ActType = actType;
                CSharpType = csharpType;
                ParsePattern = parsePattern;
                IsReadOnly = isReadOnly;

                // Derived once from the display name and used as the variable name in generated
                // snippets.
                SafeName = MakeSafe(displayName);
            }

            /// <summary>
            /// Keeps only letters and digits by Unicode rules, so spaces and punctuation are
            /// dropped; "2nd Phone #" becomes "_2ndPhone".
            /// </summary>
            private static string MakeSafe(string name)
            {
                var sb = new StringBuilder();

                foreach (var c in name)
                {
                    if (char.IsLetterOrDigit(c))
                        sb.Append(c);
                }

                // A name with no letters or digits falls back to "Field".
                if (sb.Length == 0) return "Field";

                // A leading underscore stops the name from starting with a digit, which a C#
                // identifier cannot do.
                if (char.IsDigit(sb[0]))
                    sb.Insert(0, '_');

                return sb.ToString();
            }
        }
    }
}
