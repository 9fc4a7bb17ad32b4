using System;
using System.Linq;

namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// Reduces a tree to one EnableValue by combining children with the composite's operator.
    /// </summary>
    public class EnableLogicalEvaluationVisitor : EnableVisitor<EnableValue>, IEnableLogicalEvaluationVisitor<IEnableComponent>
    {
        protected override EnableValue Visit(IEnableLeaf leaf)
        {
            // Returns the leaf's own instance. Callers that modify the result must clone it first.
            return leaf.Value;
        }

        protected override EnableValue Visit(IEnableComposite<IEnableComponent> composite)
        {
            EnableValue result; //uso visitor -> compreso di 'closure'
            Action<IEnableComponent> valutation;

            // Cannot evaluate empty composites -> it throws exceptions
            if (composite.Children.Count == 0)
            {
                throw new ArgumentException("Cannot visit an empty composite");
            }

            // bisogna prendere il primo della lista con il Fist()
            result = composite.Children.First().Accept(this).Clone();

            #region init delegate

            // Inizializzo il il delegato(da focus all'operatore della composite) e da esso lancio la/le visit
            switch (composite.Operator)
            {
                case EnableComponentOperator.AND:
                    // Every child is evaluated with no short-circuit. For example, true AND false
                    // AND true evaluates all three children and yields false.
                    valutation = component
                               => result = result.And(component.Accept(this));
                    break;
                case EnableComponentOperator.OR:
                    valutation = component
                               => result = result.Or(component.Accept(this));
                    break;
                default:
                    // Only AND and OR are handled.
                    throw new InvalidOperationException("Invalid composite operator");
            }

            #endregion

            // Bisogna evitare di fare i visitor in cascata
            foreach (var component in composite.Children)
            {
                valutation(component);
            }

            return result;
        }
    }
}
