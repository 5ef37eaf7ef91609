using System;
using System.Security.Cryptography;
using Act.Framework.Contacts;
using Act.UI;
using UtilitiesEnumorators = Gallanex.Common.Utilities.GallanexEnumorators;

namespace Gallanex.AI
{
    /// <summary>
    /// The AI module's licence check: Gallanex.Common.WebService's Registration (its record, the machine
    /// check, the trial and the nag form frmNagRegistrationAI) for the AI module, whose record is
    /// RegistrationAIHost.xml. Only the members AIAU and the nag form call in the AI's own terms are here;
    /// the rest is the Registration's.
    /// </summary>
    public class RegistrationAI : Gallanex.Common.WebService.Registration
    {
        /// <summary>My Record, typed, as the nag form reads its name and e-mail.</summary>
        internal new Contact _cContact;

        /// <summary>The data protection scope AIAU chose for this session (per machine or per user).</summary>
        internal readonly DataProtectionScope Scope;

        public RegistrationAI(Contact contact, GallanexEnumorators.PluginMode pluginMode, string productSKU,
            string productVersion, string productName, string productTitle, string regFile, string description,
            string webHomePage, string registrationDataPath, string trialMarkerPath, DataProtectionScope scope)
            : base(contact, null, UtilitiesEnumorators.PluginMode.AI, productSKU, productVersion, productName,
                productTitle, regFile, description, webHomePage, false, false, registrationDataPath, trialMarkerPath)
        {
            _cContact = contact;
            Scope = scope;
        }

        /// <summary>The per-user local folder of the plug-in's trial marker, ending in a separator.</summary>
        public static string GetRegTrialMarkerNameAndPath(string registrationAppName)
        {
            try
            {
                return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                       + GallanexEnumorators.GallanexSupportFolder + registrationAppName + "\\";
            }
            catch (Exception ex)
            {
                Gallanex.Common.Utilities.LogError.Write(ex, "GetRegTrialMarkerNameAndPath");
            }
            return string.Empty;
        }

        /// <summary>The Registration's mode check (and nag form), in the AI's enumerations.</summary>
        public GallanexEnumorators.ProductMode GetRegistrationModeAI(ActApplication actApp, bool showDailyLimitExceed,
            GallanexEnumorators.PluginMode pluginMode)
        {
            return (GallanexEnumorators.ProductMode)(int)base.GetRegistrationModeAI(actApp, showDailyLimitExceed,
                (UtilitiesEnumorators.PluginMode)(int)pluginMode);
        }

        /// <summary>The Registration's trial registration with the nag form's fields (it asks no address).</summary>
        internal bool RegisterTrial(string sku, string version, string contact, string email, string productVersion,
            string productName, string productText, string padFileToOpen, string userCountAvailable,
            string userCountDatabase, string pluginDllFiles, string trackCode)
        {
            return base.RegisterTrial(sku, version, contact, email, "", "", "", "", "", "", "", productVersion,
                productName, productText, padFileToOpen, userCountAvailable, userCountDatabase, pluginDllFiles, trackCode);
        }

        /// <summary>Copies the nag form's contact and e-mail into the stored record and saves it (as
        /// the WebService nag form's UpdateTrialRecord does); the reseller ID is cleared.</summary>
        internal void UpdateTrialRecord(string contact, string email)
        {
            try
            {
                RegTable.Rows[0][RegTable.ContactColumn.ColumnName] = contact;
                RegTable.Rows[0][RegTable.EmailColumn.ColumnName] = email;
                RegTable.Rows[0][RegTable.resellerIDColumn.ColumnName] = "";
                SaveTrialRecord();
            }
            catch (Exception ex)
            {
                Gallanex.Common.Utilities.LogError.Write(ex, "SaveTrialRecord");
            }
        }
    }
}
