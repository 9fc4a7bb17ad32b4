// Written by hand in place of the parser that ANTLR 3 generated from DeserializationLevelGrammar.g,
// which did not come with the code. The rules:
//   deserializationLevel : NAME? relations EOF ;
//   relations            : ( '[' links ']' )? ( '{' links '}' )? ;   internal, then external
//   links                : link ( ',' link )* ;
//   link                 : NAME relations ;
// A syntax error is reported (NumberOfSyntaxErrors) and the chain read so far is returned.
namespace Evolution.DeserializationLevel.Grammar
{
    using Antlr.Runtime;
    using SolraDex.AlyCE.Dal;

    public class DeserializationLevelGrammarParser : Parser
    {
        public const int NAME = DeserializationLevelGrammarLexer.NAME;
        public const int COMMA = DeserializationLevelGrammarLexer.COMMA;
        public const int LBRACK = DeserializationLevelGrammarLexer.LBRACK;
        public const int RBRACK = DeserializationLevelGrammarLexer.RBRACK;
        public const int LBRACE = DeserializationLevelGrammarLexer.LBRACE;
        public const int RBRACE = DeserializationLevelGrammarLexer.RBRACE;

        private static readonly string[] Names =
        {
            "<invalid>", "<EOR>", "<DOWN>", "<UP>", "NAME", "','", "'['", "']'", "'{'", "'}'", "WS", "INVALID"
        };

        public DeserializationLevelGrammarParser(ITokenStream input)
            : base(input, new RecognizerSharedState())
        {
        }

        public override string[] TokenNames
        {
            get { return Names; }
        }

        public override string GrammarFileName
        {
            get { return "DeserializationLevelGrammar.g"; }
        }

        public DeserializationChain deserializationLevel()
        {
            var chain = new DeserializationChain();
            try
            {
                if (input.LA(1) == NAME)
                {
                    chain.EntityName = ((IToken)Match(input, NAME, null)).Text;
                }
                relations(chain);
                Match(input, TokenTypes.EndOfFile, null);
            }
            catch (RecognitionException re)
            {
                ReportError(re);
                Recover(input, re);
            }
            return chain;
        }

        private void relations(DeserializationChain chain)
        {
            if (input.LA(1) == LBRACK)
            {
                Match(input, LBRACK, null);
                links(chain.InternalRelationChain);
                Match(input, RBRACK, null);
            }
            if (input.LA(1) == LBRACE)
            {
                Match(input, LBRACE, null);
                links(chain.ExternalRelationChain);
                Match(input, RBRACE, null);
            }
        }

        private void links(DeserializationChainCollection collection)
        {
            collection.Add(link());
            while (input.LA(1) == COMMA)
            {
                Match(input, COMMA, null);
                collection.Add(link());
            }
        }

        private DeserializationChain link()
        {
            var chain = new DeserializationChain { EntityName = ((IToken)Match(input, NAME, null)).Text };
            relations(chain);
            return chain;
        }
    }
}
