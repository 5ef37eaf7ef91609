// Stands in for DevExpress.Data.Filtering.InOperator (outside code that can't be had): an operand in a list of values.
using System.Collections.Generic;

namespace DevExpress.Data.Filtering
{
    public class InOperator : CriteriaOperator
    {
        public InOperator(CriteriaOperator leftOperand, IEnumerable<CriteriaOperator> operands)
        {
            LeftOperand = leftOperand;
            Operands = new List<CriteriaOperator>(operands ?? new CriteriaOperator[0]);
        }

        public CriteriaOperator LeftOperand { get; set; }
        public List<CriteriaOperator> Operands { get; private set; }

        public override string ToString() { return LeftOperand + " In (" + string.Join(", ", Operands) + ")"; }
    }
}
