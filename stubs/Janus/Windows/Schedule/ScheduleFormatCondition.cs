// Stands in for Janus.Windows.Schedule.ScheduleFormatCondition (outside code that can't be had): the format
// the appointments meeting a condition take.
namespace Janus.Windows.Schedule
{
    public class ScheduleFormatCondition
    {
        public ScheduleFormatCondition() { }

        /// <summary>A condition on the field (compared with the value by the operator).</summary>
        public ScheduleFormatCondition(ScheduleField field, ConditionOperator conditionOperator, object value1)
        {
            FilterCondition = new ScheduleFilterCondition(field, conditionOperator, value1);
        }

        /// <summary>The condition an appointment must meet to take the format.</summary>
        public ScheduleFilterCondition FilterCondition { get; set; }

        public ScheduleFormatStyle FormatStyle { get; set; } = new ScheduleFormatStyle();

        public string Key { get; set; }

        /// <summary>The images (indexes in the schedule's image list) a matching appointment shows (-1: none).</summary>
        public int ImageIndex1 { get; set; } = -1;
        public int ImageIndex2 { get; set; } = -1;
        public int ImageIndex3 { get; set; } = -1;
        public int ImageIndex4 { get; set; } = -1;

        /// <summary>Whether the appointment meets the condition (no condition: every appointment).</summary>
        public bool Matches(ScheduleAppointment appointment)
        {
            return FilterCondition == null || FilterCondition.Matches(appointment);
        }
    }
}
