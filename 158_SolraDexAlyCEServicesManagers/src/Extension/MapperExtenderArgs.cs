/*
 * Carries the entity and the DTO to the mapping hooks. Both values are set once in the constructor
 * and are read-only afterward. It derives from EventArgs, not CancelEventArgs, so a mapping hook
 * has no Cancel flag to set.
 */
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    public class MapperExtenderArgs<TEntity, TDTO> : EventArgs
        where TEntity : IEntity
        where TDTO : IDTO {
        #region fields
        private readonly TEntity _targetEntity;
        private readonly TDTO _targetDTO;
        #endregion

        #region  constructor
        public MapperExtenderArgs(TEntity targetEntity, TDTO targetDTO) {
            _targetEntity = targetEntity;
            _targetDTO = targetDTO;
        }
        #endregion

        #region properties
        public TEntity Entity { get { return _targetEntity; } }
        public TDTO DTO { get { return _targetDTO; } }

        #endregion
    }
}
