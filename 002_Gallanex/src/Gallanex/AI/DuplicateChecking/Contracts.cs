/*
 * Defines the settings and result shapes for a duplicate check over DataTable rows.
 * DuplicateCheckOptions covers the whole run, DuplicateFieldRule covers each compared field, and
 * DuplicateGroup holds each set of rows reported together. The types only carry data, with
 * defaults set in their constructors.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace Gallanex.AI.DuplicateChecking
{
    public sealed class DuplicateCheckOptions
    {
        public string PrimaryKeyColumnName { get; set; }
        public int MinimumScore { get; set; }
        public int MaxBucketSize { get; set; }
        public bool SkipBlankValues { get; set; }

        public DuplicateCheckOptions()
        {
            PrimaryKeyColumnName = "CONTACTID";
            MinimumScore = 150;
            MaxBucketSize = 250;
            SkipBlankValues = true;
        }
    }




    public sealed class DuplicateFieldRule
    {
        public string FieldName { get; set; }
        public string DisplayName { get; set; }
        public DuplicateMatchMode MatchModes { get; set; }
        public DuplicateFieldKind FieldKind { get; set; }
        public int StringWeight { get; set; }
        public int SoundexWeight { get; set; }
        public int NicknameWeight { get; set; }
        public int MinimumLength { get; set; }

        public DuplicateFieldRule()
        {
            MatchModes = DuplicateMatchMode.String;
            FieldKind = DuplicateFieldKind.Auto;
            StringWeight = 100;
            SoundexWeight = 65;
            NicknameWeight = 85;
            MinimumLength = 2;
        }

        /// <summary>
        /// Calls the parameterless constructor first, so the weights and MinimumLength keep their
        /// defaults. DisplayName starts out equal to FieldName.
        /// </summary>
        public DuplicateFieldRule(string fieldName, DuplicateMatchMode matchModes) : this()
        {
            FieldName = fieldName;
            DisplayName = fieldName;
            MatchModes = matchModes;
        }
    }

    // -------- Results --------

    public sealed class DuplicateGroup
    {
        public int GroupNumber { get; set; }
        /// <summary>
        /// Rows and Pairs start as empty lists and have private setters, so callers add items to
        /// them instead of replacing them.
        /// </summary>
        public List<DataRow> Rows { get; private set; }
        public List<DuplicatePair> Pairs { get; private set; }
        public int HighestScore { get; set; }

        public DuplicateGroup()
        {
            Rows = new List<DataRow>();
            Pairs = new List<DuplicatePair>();
        }
    }
}
