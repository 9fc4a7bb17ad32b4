// Written by hand in place of the lexer that ANTLR 3 generated from DeserializationLevelGrammar.g,
// which did not come with the code. It splits a deserialization level such as
// "[Righe[Lotti], Note]{Cliente}" into names, brackets, braces and commas.
namespace Evolution.DeserializationLevel.Grammar
{
    using Antlr.Runtime;

    public class DeserializationLevelGrammarLexer : Lexer
    {
        public const int NAME = 4;
        public const int COMMA = 5;
        public const int LBRACK = 6;
        public const int RBRACK = 7;
        public const int LBRACE = 8;
        public const int RBRACE = 9;
        public const int WS = 10;
        public const int INVALID = 11;

        public DeserializationLevelGrammarLexer()
        {
        }

        public DeserializationLevelGrammarLexer(ICharStream input)
            : base(input, new RecognizerSharedState())
        {
        }

        public override string GrammarFileName
        {
            get { return "DeserializationLevelGrammar.g"; }
        }

        /// <summary>
        /// A name is letters, digits and underscores, or a lone "*" (every relation). White space
        /// goes to the hidden channel. Any other character becomes an INVALID token, so that the
        /// parser reports it.
        /// </summary>
        public override void mTokens()
        {
            int c = input.LA(1);
            switch (c)
            {
                case ',':
                    Match(',');
                    state.type = COMMA;
                    return;
                case '[':
                    Match('[');
                    state.type = LBRACK;
                    return;
                case ']':
                    Match(']');
                    state.type = RBRACK;
                    return;
                case '{':
                    Match('{');
                    state.type = LBRACE;
                    return;
                case '}':
                    Match('}');
                    state.type = RBRACE;
                    return;
                case '*':
                    Match('*');
                    state.type = NAME;
                    return;
            }

            if (IsNameChar(c))
            {
                do
                {
                    MatchAny();
                }
                while (IsNameChar(input.LA(1)));
                state.type = NAME;
                return;
            }

            if (IsWhiteSpace(c))
            {
                do
                {
                    MatchAny();
                }
                while (IsWhiteSpace(input.LA(1)));
                state.type = WS;
                state.channel = Hidden;
                return;
            }

            MatchAny();
            state.type = INVALID;
        }

        private static bool IsNameChar(int c)
        {
            return c == '_' || (c >= 'a' && c <= 'z') || (c >= 'A' && c <= 'Z') || (c >= '0' && c <= '9');
        }

        private static bool IsWhiteSpace(int c)
        {
            return c == ' ' || c == '\t' || c == '\r' || c == '\n';
        }
    }
}
