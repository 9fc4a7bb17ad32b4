/*
 * Searches an enable tree depth-first, taking children in list order, for the first leaf whose
 * owner is the target by reference; it returns null when no leaf matches.
 */
namespace SolraDex.AlyCE.Presentation
{
    public class FindOwnedEnableLeafsVisitor : EnableVisitor<IEnableLeaf>, IFindOwnedEnableLeafsVisitor<IEnableLeaf, IEnableComponent>
    {
        protected object Target { get; set; }

        public FindOwnedEnableLeafsVisitor(object target)
        {
            InitializeProperties(target);
        }

        private void InitializeProperties(object target)
        {
            Target = target;
        }

        protected override IEnableLeaf Visit(IEnableComposite<IEnableComponent> composite)
        {
            IEnableLeaf result = null;

            // primo trovato -> non credo che serva continuare. Non serve fare operazioni di ritorno, basta dare il proprietario
            foreach (var child in composite.Children)
            {
                // A matching leaf nested in an earlier child's subtree is found before any leaf in
                // a later child.
                result = child.Accept(this);

                if (result != null)
                    break;
            }

            return result;
        }

        protected override IEnableLeaf Visit(IEnableLeaf leaf)
        {
            IEnableLeaf result = null;

            // Compares object references, so an owner that is equal but a distinct object does not
            // match.
            if (leaf.Owner == Target)
            {
                result = leaf;
            }

            return result;
        }
    }
}
