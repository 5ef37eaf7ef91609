// Stands in for Janus.Web.GridEX.NumericEditFormatMask: how a web numeric edit box formats its number; the currency
// box (TextBoxCurrencyGallanex) sets 1, its currency format.
namespace Janus.Web.GridEX
{
    public enum NumericEditFormatMask { General = 0, Currency = 1 }
}
