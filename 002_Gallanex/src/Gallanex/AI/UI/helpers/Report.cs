/*
 * Builds a report object from an AI report result for the host application's current database.
 * Create derives file-name-safe text from the result's Insight and reads the style and
 * flexible-mode choices from preferences. It fixes the remaining layout to a single-column
 * standard summary and passes everything to CreateAiReport. It then stamps the database name,
 * connection string and author on the report and applies the AI result last.
 */
using Act.Framework;
using Act.UI;
using DevExpress.XtraReports;
using Gallanex.AI.Common;
using Gallanex.AI.Reports;
using System;
using System.Data;
using System.IO;
using System.Linq;
using static Gallanex.AI.Reports.ReportHelpers;

namespace Gallanex.AI.UI.helpers
{
    internal class Report
    {
        public static XtraReportAi Create(
            ActApplication hostApplication,
            ActFramework hostFramework,
            PreferencesAI preferences,
            AiReportResult aiReportResult)
        {
            try
            {
                var invalidChars = Path.GetInvalidFileNameChars();

                // Drops every character the OS forbids in file names, then applies the helper's
                // own stripping. For example, on Windows an Insight of "Sales: Q1/Q2" loses the
                // colon and the slash.
                string fileName = new string(
                    [.. aiReportResult.Insight.Where(c => !invalidChars.Contains(c))]);
                fileName = HelpersStrings.StripInvalidCharacters(fileName);


                string reportFolder = Path.Combine(Path.GetTempPath(), fileName);


                Enumerators.ReportType reportType = Enumerators.ReportType.Standard;


                ScriptLanguage scriptLanguage = ScriptLanguage.CSharp;

                bool summaryReport = true;

                Enumerators.ReportStyle reportStyle = Enumerators.ReportStyle.Colorfull;
                // Enum.TryParse sets the out value to the enum's default on failure, so the style
                // is restored explicitly afterwards. Parsing ignores case, so a stored "colorfull"
                // still matches.
                if (!Enum.TryParse(preferences.GetValue("REPORT.STYLE"), true, out reportStyle))
                {
                    reportStyle = Enumerators.ReportStyle.Colorfull;
                }

                bool dynamicReport = false;
                // This is an exact, case-sensitive match. Any other value, including the empty
                // text returned for a missing preference, leaves dynamicReport false.
                if (preferences.GetValue("REPORT.STYLE.FLEXIBLESTYLE") == "FLEXIBLE MODE")
                {
                    dynamicReport = true;
                }

                bool alwaysOnTop = false;

                DevExpress.XtraReports.UI.MultiColumnMode multiColumnMode =
                    DevExpress.XtraReports.UI.MultiColumnMode.None;

                DevExpress.XtraPrinting.ColumnLayout columnLayout =
                    DevExpress.XtraPrinting.ColumnLayout.AcrossThenDown;

                // The multi-column settings are off: one column, with the spacing values passed
                // through unchanged.
                int columnCount = 1;
                int columnSpacing = 1;
                int rowSpacing = 0;
                bool keepTogather = false;
                bool multiColumnAutoWidth = false;
                DataTable ActFormsTableList = null;

                XtraReportAi oReport = CreateAiReport(hostApplication, aiReportResult, hostFramework.CurrentACTOLEDB2,
                     reportType,
                     summaryReport,
                     reportStyle,
                     hostFramework.CurrentDatabase,
                     "Report",
                     alwaysOnTop,
                     multiColumnMode,
                     columnLayout,
                     columnCount,
                     rowSpacing,
                     columnSpacing,
                     keepTogather,
                     dynamicReport,
                     ActFormsTableList

                                         );






                oReport.DBName = hostFramework.CurrentDatabase;
                oReport.DBConnectionString = hostFramework.CurrentACTOLEDB2;
                // The author is the full name of the current user's own contact record in the host
                // database.
                oReport.Author = hostFramework.Contacts.GetMyRecord().FullName;
                oReport.ApplyAiResult(aiReportResult);
                return oReport;

            }
            catch (Exception rx)
            {
                throw rx;
            }

        }
    }
}
