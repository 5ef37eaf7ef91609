// Stand-in for Act.Framework.Opportunities.OpportunityManager: the opportunities of the database.
using System.Collections.Generic;

namespace Act.Framework.Opportunities
{
    public class OpportunityManager : Act.Framework.MutableEntities.MutableEntityManager
    {
        private readonly ActFramework framework;

        internal OpportunityManager(ActFramework framework) { this.framework = framework; }

        internal List<Opportunity> GetAll()
        {
            List<Opportunity> all = new List<Opportunity>();
            foreach (Record r in framework.Store.Records("Opportunity"))
                all.Add(new Opportunity(r));
            return all;
        }
        /// <summary>The fields of the Opportunity table.</summary>
        public Act.Framework.MutableEntities.MutableEntityFieldDescriptor[] GetMutableEntityFieldDescriptors()
        {
            return System.Array.ConvertAll<OpportunityFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor>(GetOpportunityFieldDescriptors(), d => d);
        }
        /// <summary>The fields of the Opportunity table.</summary>
        public OpportunityFieldDescriptor[] GetFieldDescriptors() { return GetOpportunityFieldDescriptors(); }
        protected override Act.Framework.ComponentModel.DBFieldDescriptor[] FieldDescriptors() { return GetFieldDescriptors(); }
        /// <summary>The fields of the Opportunity table.</summary>
        public OpportunityFieldDescriptor[] GetOpportunityFieldDescriptors()
        {
            List<OpportunityFieldDescriptor> all = new List<OpportunityFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, "Opportunity"))
                all.Add(new OpportunityFieldDescriptor(framework.Store, c));
            foreach (string c in OpportunityFieldDescriptor.SystemFields)
                all.Add(new OpportunityFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }
        public OpportunityList GetOpportunityAsOpportunityList(Opportunity opportunity) { return new OpportunityList(new[] { opportunity }); }
        /// <summary>A new opportunity; Update() writes it to the database.</summary>
        /// <summary>The opportunities of a contact (its ContactID), company or group (their CompanyIDs, GroupIDs)
        /// that pass every filter.</summary>
        public OpportunityList GetOpportunitiesByContact(System.Guid contactId) { return Linked("ContactID", contactId, null); }
        public OpportunityList GetOpportunitiesByContact(System.Guid contactId, Act.Shared.Collections.SortCriteria[] sortCriteria, IFilterCriteria[] filterCriteria)
        { return Linked("ContactID", contactId, filterCriteria); }
        public OpportunityList GetOpportunitiesByCompany(System.Guid companyId, Act.Shared.Collections.SortCriteria[] sortCriteria, IFilterCriteria[] filterCriteria)
        { return Linked("CompanyIDs", companyId, filterCriteria); }
        public OpportunityList GetOpportunitiesByGroup(System.Guid groupId, Act.Shared.Collections.SortCriteria[] sortCriteria, IFilterCriteria[] filterCriteria)
        { return Linked("GroupIDs", groupId, filterCriteria); }

        private OpportunityList Linked(string idsField, System.Guid id, IFilterCriteria[] filterCriteria)
        {
            List<Opportunity> found = new List<Opportunity>();
            foreach (Record r in framework.Store.Records("Opportunity"))
                if (r.LinksTo(idsField, id) && FilterClause.PassesAll(filterCriteria, r)) found.Add(new Opportunity(r));
            return new OpportunityList(found);
        }

        /// <summary>A new opportunity of that name, status, stage, estimated close date and privacy (not written yet).</summary>
        public Opportunity CreateOpportunity(string name, OpportunityStatus status, Stage stage, System.DateTime estimatedCloseDate, bool isPrivate)
        {
            Opportunity o = CreateOpportunity();
            o.Record.Set("Name", name);
            o.Status = status;
            if (stage != null) o.Record.Set("Stage", stage.Name);
            o.EstimatedCloseDate = estimatedCloseDate;
            o.IsPrivate = isPrivate;
            return o;
        }

        public Opportunity CreateOpportunity()
        {
            Record r = new Record(framework.Store, "Opportunity", null);
            r.Set("CreateDate", System.DateTime.Now);
            r.Set("OpenDate", System.DateTime.Today);
            r.Set("Status", (int)OpportunityStatus.Open);
            if (framework.CurrentUser != null) { r.Set("Creator", framework.CurrentUser.Name); r.Set("RecordManagerID", framework.CurrentUser.ID); }
            return new Opportunity(r);
        }

        /// <summary>A new opportunity, as CreateOpportunity.</summary>
        public Opportunity CreateEntity() { return CreateOpportunity(); }

        /// <summary>The opportunities that pass every filter, in the order of the database.</summary>
        public OpportunityList GetOpportunities(Act.Shared.Collections.SortCriteria[] sortCriteria, IFilterCriteria[] filterCriteria)
        {
            return new OpportunityList(GetAll().FindAll(o => FilterClause.PassesAll(filterCriteria, o.Record)));
        }

        /// <summary>The field of the user who manages an opportunity, by the ID of that user's contact (the key
        /// AvailUser.ContactId gives the user).</summary>
        public OpportunityFieldDescriptor GetUserFieldDescriptor() { return new OpportunityFieldDescriptor(framework.Store, "MANAGERCONTACTID"); }

        /// <summary>The field of an opportunity's stage, by the stage's ID (Stage.ID).</summary>
        public OpportunityFieldDescriptor GetStageFieldDescriptor(bool includeProcess) { return new OpportunityFieldDescriptor(framework.Store, "STAGEID"); }

        /// <summary>All opportunities, in the order of the database.</summary>
        public OpportunityList GetOpportunities(Act.Shared.Collections.SortCriteria[] sortCriteria = null) { return new OpportunityList(GetAll()); }

        /// <summary>The opportunities of the given IDs (Guids) that exist, in the order of the IDs. (Generic so that
        /// GetOpportunities(Nothing) still means all opportunities.)</summary>
        public OpportunityList GetOpportunities<TId>(TId[] ids) where TId : struct
        {
            return GetOpportunitiesByID(null, ids == null ? null : System.Array.ConvertAll(ids, id => (System.Guid)(object)id));
        }

        /// <summary>The opportunities of the given IDs that exist, in the order of the IDs.</summary>
        public OpportunityList GetOpportunities(System.Guid[] ids, Act.Shared.Collections.SortCriteria[] sortCriteria) { return GetOpportunitiesByID(sortCriteria, ids); }

        /// <summary>The name shown for a status (Won, Lost, Inactive, Open; Closed for the closed states).</summary>
        public string GetPreferredStatusString(OpportunityStatus status)
        {
            switch (status)
            {
                case OpportunityStatus.ClosedWon: return "Closed - Won";
                case OpportunityStatus.ClosedLost: return "Closed - Lost";
                default: return status.ToString();
            }
        }
        /// <summary>The opportunities of the given IDs that exist, in the order of the IDs.</summary>
        public OpportunityList GetOpportunitiesByID(Act.Shared.Collections.SortCriteria[] sortCriteria, System.Guid[] ids)
        {
            List<Opportunity> found = new List<Opportunity>();
            if (ids != null)
                foreach (System.Guid id in ids)
                {
                    System.Data.DataRow r = framework.Store.Find("Opportunity", id);
                    if (r != null) found.Add(new Opportunity(new Record(framework.Store, "Opportunity", r)));
                }
            return new OpportunityList(found);
        }
    }
}
