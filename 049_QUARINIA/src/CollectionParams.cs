/*
 * Holds string parameters by key in a Hashtable and exposes them through COM; callers add pairs,
 * then read the keys, the count or single values.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace QUARINIA
{
    [ComVisible(true), Guid("3A1AF30B-577F-45BC-81E5-BCA03F78DC35")]
    public class CollectionParams : ICollectionParams
    {

        private Hashtable ParamsColl;


        public CollectionParams()
        {
            this.ParamsColl = new Hashtable();
        }


        public void Add(string Key, string Value)
        {
            // Hashtable.Add throws on a duplicate or null key.
            this.ParamsColl.Add(Key, Value);
        }


        public int Count()
        {
            return this.ParamsColl.Count;
        }


        public string[] GetParams()
        {
            string[] strarr = new string[this.ParamsColl.Count];
            // Keys come out in hash order, not insertion order.
            this.ParamsColl.Keys.CopyTo(strarr, 0);
            return strarr;
        }


        public string GetValue(string Param)
        {
            // An absent key yields null rather than an exception.
            return ((string)ParamsColl[Param]);
        }
    }
}
