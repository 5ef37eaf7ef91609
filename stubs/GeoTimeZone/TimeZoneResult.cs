// Stands in for GeoTimeZone.TimeZoneResult (outside code that can't be had): the answer of a time-zone lookup.
namespace GeoTimeZone
{
    public class TimeZoneResult
    {
        internal TimeZoneResult(string result) { Result = result; }

        /// <summary>The IANA name of the zone found.</summary>
        public string Result { get; private set; }
    }
}
