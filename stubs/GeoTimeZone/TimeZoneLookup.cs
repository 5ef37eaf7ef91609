// Stands in for GeoTimeZone.TimeZoneLookup (outside code that can't be had): the time zone of a place. From the
// longitude's offset only (see the project file): 15 degrees an hour, as the whole-hour zone Etc/GMT+N, whose sign
// is west-positive as the IANA names have it; the latitude is checked but does not change the answer.
namespace GeoTimeZone
{
    public static class TimeZoneLookup
    {
        /// <summary>The IANA name of the whole-hour zone of the longitude (Etc/GMT for -7.5 to 7.5 degrees).</summary>
        public static TimeZoneResult GetTimeZone(double latitude, double longitude)
        {
            if (latitude < -90 || latitude > 90) throw new System.ArgumentOutOfRangeException("latitude");
            if (longitude < -180 || longitude > 180) throw new System.ArgumentOutOfRangeException("longitude");
            int hours = (int)System.Math.Round(longitude / 15.0, System.MidpointRounding.AwayFromZero);
            if (hours == 0) return new TimeZoneResult("Etc/GMT");
            return new TimeZoneResult(hours > 0 ? "Etc/GMT-" + hours : "Etc/GMT+" + (-hours));
        }
    }
}
