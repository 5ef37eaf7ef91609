// Stands in for DevExpress.Data.Filtering.FunctionOperator (outside code that can't be had): a function call in a
// criteria; a custom function's first operand is its name.
using System.Collections.Generic;

namespace DevExpress.Data.Filtering
{
    public class FunctionOperator : CriteriaOperator
    {
        public FunctionOperator(FunctionOperatorType type, IEnumerable<CriteriaOperator> operands)
        {
            OperatorType = type;
            Operands = new List<CriteriaOperator>(operands ?? new CriteriaOperator[0]);
        }

        public FunctionOperatorType OperatorType { get; set; }
        public List<CriteriaOperator> Operands { get; private set; }

        public override string ToString()
        {
            if ((OperatorType == FunctionOperatorType.Custom || OperatorType == FunctionOperatorType.CustomNonDeterministic)
                && Operands.Count > 0 && Operands[0] is OperandValue)
            {
                List<CriteriaOperator> args = new List<CriteriaOperator>(Operands);
                args.RemoveAt(0);
                return System.Convert.ToString(((OperandValue)Operands[0]).Value) + "(" + string.Join(", ", args) + ")";
            }
            return OperatorType + "(" + string.Join(", ", Operands) + ")";
        }
    }
}
