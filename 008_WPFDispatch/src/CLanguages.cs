/*
 * Serializable record of one language entry; its four fields are private with no accessors here,
 * so they can only be set through the constructor.
 */
using System;

namespace WPF_Dispatch
{
    [Serializable]
    class CLanguages
    {
        #region Constructors (1) 

        public CLanguages(string hkb, string desc, string tid,bool def)
        {
            _hkb = hkb;
            _desc = desc;
            _tid = tid;
            _def = def;
        }

        #endregion Constructors 

        #region Fields (4) 

        private string _hkb = "-1";
        private string _desc = "";
        private string _tid = "";
        private bool   _def = false;

        #endregion Fields 
    }
}
