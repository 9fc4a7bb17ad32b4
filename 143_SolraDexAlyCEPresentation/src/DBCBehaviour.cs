/*
 * Runs design-by-contract checks. Invariants are registered as parameterless predicates and
 * re-evaluated whenever asked, while preconditions and postconditions are checked once, at the
 * moment they are passed in. A failed invariant throws a plain Exception; a failed precondition or
 * postcondition throws the matching DBCException subtype carrying the given name.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Presentation
{
    public class DBCBehaviour
    {
        protected DBCBehaviour()
        {
            InitializeInvariants();
        }

        public static DBCBehaviour Create()
        {
            return new DBCBehaviour();
        }

        private void InitializeInvariants()
        {
            Invariants = new List<Invariant>();
        }

        public delegate bool Invariant();

        protected IList<Invariant> Invariants { get; set; }

        public void DeclareInvariant(params Invariant[] invariants)
        {
            foreach (var i in invariants)
            {
                Invariants.Add(i);
            }
        }

        public void EnsureInvariants()
        {
            // Evaluates the registered predicates in the order they were declared and stops at the
            // first false one; with none declared it returns without throwing.
            foreach (var i in Invariants)
            {
                if (!i())
                    throw new Exception("Invalid state");
            }
        }

        public void EnsurePrecondition(string name, Func<bool> precondition)
        {
            if (!precondition())
            {
                throw PreconditionFailedException.CreateWithReason(name);
            }
        }

        public void EnsurePostcondition(string name, Func<bool> postcondition)
        {
            if (!postcondition())
            {
                throw PostconditionFailedException.CreateWithReason(name);
            }
        }
    }
}
