/*
 * Reads solution file text through a single forward-moving offset over the whole content held in
 * memory. Callers peek with PredictLine, consume whole lines with ReadLine, or read tokens
 * character by character. Token reads skip separators on both sides, so each call leaves the
 * offset at the start of the next token.
 */
using System;
using System.Linq;
using System.IO;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Solution.Parser
{
    public class ParseContext
    {
        private readonly string _solutionFileContent; 
        private int _currentOffset;

        public ParseContext(StreamReader reader)
        {
            // The reader is read to its end at once and is not disposed here.
            this._solutionFileContent = reader.ReadToEnd();   
        }

        public ParseContext(string str)
        {
            this._solutionFileContent = str;
        }
        
        public string PredictLine()
        {
            if(IsEnd)return string.Empty;
            // Only peeks: the offset is left unchanged, and text after the last newline is
            // returned whole as the final line.
            var i = _solutionFileContent.IndexOf('\n',_currentOffset);
            if (i < 0)
            {
                return _solutionFileContent.Substring(_currentOffset);
            }

            return _solutionFileContent.Substring(_currentOffset, i - _currentOffset).Trim(' ', '\t', '\n', '\r');
        }

        public string ReadGuidString()
        {
            // Quotes count as separators here, so for input "{AB-12}" X the result is {AB-12} and
            // the offset ends on X; a lowercase letter ends the token.
            return ReadToken(new[]{'"',' ', '\t', '\n', '\r'}, s => (s >= 'A' && s <= 'Z') || (s >= '0' && s <= '9') || s == '-' || s == '{' || s == '}');
        }

        public string ReadLine()
        {
            string line = PredictLine();
            int nlIndex = _solutionFileContent.IndexOf('\n',_currentOffset);
            if (nlIndex < 0)
            {
                this._currentOffset = this._solutionFileContent.Length;
            }
            else
            {
                this._currentOffset = nlIndex+1;
            }
            return line;
        }

        public char ReadChar()
        {
            Trim();
            if(IsEnd)return '\0';
            // Skips whitespace first and returns '\0' once the text is exhausted.
            return _solutionFileContent[_currentOffset++];
        }

        public string ReadWord()
        {
            return ReadToken(s => (s >= 'a' && s <= 'z') || (s >= 'A' && s <= 'Z'));
        }

        public string ReadToken(Func<char, bool> canTokenElement)
        {
            return ReadToken(new[] {' ', '\t', '\n', '\r'}, canTokenElement);
        }

        public void Trim()
        {
            Trim(new[] { ' ', '\t', '\n', '\r' });
        }

        public void Trim(char[] trimChars)
        {
            while (!IsEnd && trimChars.Contains(_solutionFileContent[_currentOffset]))
            {
                _currentOffset++;
            }
        }

        public string ReadToken(char[] trimChars,Func<char,bool> canTokenElement)
        {
            // If the first non-separator character fails the predicate, the result is empty and
            // the offset stays on that character, so the caller must consume it another way or the
            // same empty token comes back.
            if (IsEnd) return string.Empty; 
            string ret = string.Empty;
            Trim(trimChars);
            while (!IsEnd)
            {
                if (canTokenElement(_solutionFileContent[_currentOffset]))
                {
                    ret += _solutionFileContent[_currentOffset++].ToString();
                }
                else
                {
                    break;
                }
            }
            Trim(trimChars);
            return ret;
        }

        public bool IsEnd
        {
            get { return _currentOffset >= this._solutionFileContent.Length; }
        }

        /// <summary>
        /// Skips no separators; it stops before the first character matching until, leaving it
        /// unconsumed, or at the end of the text.
        /// </summary>
        public string ReadUntil(Func<char,bool> until)
        {
            string ret = string.Empty;
            while(!IsEnd)
            {
                if (!until(_solutionFileContent[_currentOffset]))
                {
                    ret += _solutionFileContent[_currentOffset++].ToString();
                }
                else
                {
                    break;
                }
            }
            return ret;
        }
    }
}
