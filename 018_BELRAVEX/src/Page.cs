/*
 * Field-only classes for the shape of a paged transaction listing. They cover an embedded
 * transaction list, first/self/next links that each hold an href, page data with size, a hasNext
 * flag and a continuation token, and a list of reconciliation hints.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace BELRAVEX
{
    public class ID
    {
        public string timestamp;
        public DateTime date;
    }

    public class Embedded
    {
        public List<PaymentTransactionHuidDTO> paymentTransactionEntityList;
    }

    public class First
    {
        public string href;
    }

    public class Self
    {
        public string href;
    }

    public class Next
    {
        public string href;
    }
    public class Links
    {
        public First first;
        public Self self;
        public Next next;
    }
    public class Page
    {
        public int size;
        public bool hasNext;
        public string continuationToken;
    }
    public class ReconciliationHints
    {
        public List<ReconciliationHint> reconciliationHint;
    }
}
