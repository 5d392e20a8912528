/*
 * Statement node that holds a target name plus index and value expressions, with no behaviour
 * beyond storing them.
 */
namespace Classes.AST
{
    public class RedefineArrElement : Statement
    {
        public string name;
        public Classes.AST.Expressions.Expression index;
        public Classes.AST.Expressions.Expression value;

        /// <summary>
        /// Arguments are stored as given, with no null checks.
        /// </summary>
        public RedefineArrElement(string name, Classes.AST.Expressions.Expression index, Classes.AST.Expressions.Expression value)
        {
            this.name = name;
            this.index = index;
            this.value = value;
        }
    }
}
