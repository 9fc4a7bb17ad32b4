/*
 * Advanced search result: subject total, subject list, and an error set on non-OK replies.
 */
using System.Collections.Generic;

    public class AdvancedEntitySearchResult
    {

        public int subjects_total_number { get; set; }
        public List<Subject> Subjects { get; set; }
        public ResponseError ResponseError { get; set; }
    }
