/*
 * Statement node that pairs a field name with the expression to assign; the constructor stores
 * both unchanged.
 */
using Classes.AST.Expressions;

namespace Classes.AST
{
    public class RedefineSelfField : Statement
    {
        public string fieldName;
        public Expression value;

        public RedefineSelfField(string fieldName, Expression value)
        {
            this.fieldName = fieldName;
            this.value = value;
        }
    }
}
