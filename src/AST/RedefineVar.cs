/*
 * Statement node that stores a variable name and a value expression.
 */
using Classes.AST.Expressions;

namespace Classes.AST
{
    public class RedefineVar : Statement
    {
        /// <summary>
        /// The constructor overwrites this empty default with the name passed in, even null.
        /// </summary>
        public string name { get; set; } = string.Empty;
        public Expression value { get; set; }

        public RedefineVar(string name, Expression value)
        {
            this.name = name;
            this.value = value;
        }
    }
}
