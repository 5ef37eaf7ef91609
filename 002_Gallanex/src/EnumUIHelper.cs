/*
 * Ties enums to DevExpress ComboBoxEdit controls through display text. Each member is shown by its
 * Description attribute, or by its name if it has none. GetDaysValueFromCombo turns the combo text
 * back into the member's integer value. RestoreValue turns a saved integer back into the shown
 * text.
 */
using System;
using DevExpress.XtraEditors;
using System.ComponentModel;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;

public static class EnumUIHelper
{
    public static void BindEnumToComboBox<TEnum>(ComboBoxEdit combo) where TEnum : Enum
    {
        combo.Properties.Items.Clear();

        foreach (TEnum item in Enum.GetValues(typeof(TEnum)))
        {
            combo.Properties.Items.Add(GetDescription(item));
        }

        // Standard style lets the user type free text, which is why GetDaysValueFromCombo also
        // accepts a plain number.
        combo.Properties.TextEditStyle = TextEditStyles.Standard;
    }

    public static string GetDescription(Enum value)
    {
        FieldInfo field = value.GetType().GetField(value.ToString());
        DescriptionAttribute[] attributes =
            (DescriptionAttribute[])field.GetCustomAttributes(typeof(DescriptionAttribute), false);

        // DaysInPast.OneWeek yields "1 Week"; a member without a Description yields its own name.
        return attributes.Length > 0 ? attributes[0].Description : value.ToString();
    }

    public static int GetDaysValueFromCombo<TEnum>(ComboBoxEdit combo)
        where TEnum : Enum
    {
        string text = combo.Text.Trim();

        foreach (TEnum item in Enum.GetValues(typeof(TEnum)))
        {
            // The match ignores case, so "1 week" returns 7. If no description matches, typed text
            // such as "45" is parsed and returned as 45; anything else gives 0.
            if (GetDescription(item).Equals(text, StringComparison.OrdinalIgnoreCase))
                return Convert.ToInt32(item);
        }

        if (int.TryParse(text, out int value))
            return value;

        return 0;
    }

    public static void RestoreValue<TEnum>(ComboBoxEdit combo, string savedValue)
        where TEnum : Enum
    {
        if (string.IsNullOrWhiteSpace(savedValue)) return;

        // For DaysInPast, a saved "30" shows "1 Month". A number matching no member, or
        // non-numeric text, is put into EditValue exactly as saved.
        if (int.TryParse(savedValue, out int intValue))
        {
            foreach (TEnum item in Enum.GetValues(typeof(TEnum)))
            {
                if (Convert.ToInt32(item) == intValue)
                {
                    combo.EditValue = GetDescription(item);
                    return;
                }
            }

            combo.EditValue = savedValue; // fallback
        }
        else
        {
            combo.EditValue = savedValue; // fallback
        }
    }
}
