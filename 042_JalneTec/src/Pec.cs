/*
 * Holds a list of email strings that PecCom copies into a new list.
 */
using System.Collections.Generic;

public class Pec
    {
        public List<string> email { get; set; }
    }
