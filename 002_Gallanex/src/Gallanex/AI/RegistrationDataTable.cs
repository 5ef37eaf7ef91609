/*
 * Builds a DataTable named "Registration" that holds eighteen string columns for product, contact
 * and host details, all created when the table is constructed.
 */
using System;
using System.Data;

namespace Gallanex.AI
{
    #region RegistrationDataTable

    public class RegistrationDataTable : DataTable
    {
        public RegistrationDataTable()
            : base("Registration")
        {
            BuildColumns();
        }

        private void BuildColumns()
        {
            // Columns get ordinal positions in the order they are added, so IsTrialRegistered is
            // column 0 and HostID is column 17.
            AddColumn("IsTrialRegistered");
            AddColumn("ProductSKU");
            AddColumn("Address");
            AddColumn("City");
            AddColumn("Company");
            AddColumn("Contact");
            AddColumn("Country");
            AddColumn("Email");
            AddColumn("Phone");
            AddColumn("PostalCode");
            AddColumn("SerialNumber");
            AddColumn("State");
            AddColumn("ProductID");
            AddColumn("ProductCodeID");
            AddColumn("HostFingerprint");
            AddColumn("HostName");
            AddColumn("HostEntry");
            AddColumn("HostID");
        }

        private void AddColumn(string columnName)
        {
            // Skips any name that is already present, because adding a duplicate column name
            // throws. Calling this again with the same name leaves the schema unchanged.
            if (Columns.Contains(columnName))
                return;
            Columns.Add(columnName, typeof(string));
        }
    }

    #endregion RegistrationDataTable
}
