using System;
using System.Collections.Generic;

using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    #region Entities


    /// <summary>
    /// This class descibes a list of progess state.<br/>
    /// This entity is used as input and output parameter for all progress state related <see cref="Service"/><br/>
    /// The RBS.CommonApplicationServices part of data transfert object is <see cref="ProgressStateEntity"/>.
    /// </summary>
    [Serializable]
    [XmlRoot("ProgressStateList")]
    public class ProgressStateListEntity : ValnetiaEntity, IProgressStateListEntity
    {
        /// <summary>
        /// The list is created here, so ProgressStateList never returns null.
        /// </summary>
        internal ProgressStateListEntity()
        {
            progressStateList = new List<ProgressStateEntity>();
        }
        /// <summary>
        /// Has no body; calling it has no effect.
        /// </summary>
        public void Init(string ProgressStateService)
        {

        }
        /// <summary>
        /// Free resources before garbage collector.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            // Disposes the states before the base cleanup.
            progressStateList.ClearAndDispose<ProgressStateEntity>();
            base.ExpliciteDispose();
        }


        #region Properties

        private List<ProgressStateEntity> progressStateList;
        /// <summary>
        /// Progress state list.
        /// </summary>
        [XmlArray("ProgressStateList")]
        [XmlArrayItem("ProgressState", Type = typeof(ProgressStateEntity))]
        public ProgressStateEntity[] ProgressStateList
        {
            // Returns a copy, so editing the array leaves the stored list unchanged.
            get { return progressStateList.ToArray(); }
            set
            {
                // States already held and not in the new array are disposed before new ones are
                // added; a null array makes AddRange throw.
                progressStateList.ClearAndDispose(value);
                progressStateList.AddRange(value);
            }
        }

        /// <summary>
        /// Exposes the same copied array through the interface.
        /// </summary>
        IProgressStateEntity[] IProgressStateListEntity.ProgressStateList
        {
            get { return ProgressStateList; }
        }
        #endregion Properties

    }


    #endregion Entities

}
