using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Ressources;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    internal sealed class UserListValidator : AbstractServiceValidatorBase<IUserListEntity>
    {
        static private EntityValidateHandlers<IUserListEntity> handlers = init();
        /// <summary>
        /// Init ValidateHandlers. You must add at end of this method your Validate Handler.
        /// </summary>
        static EntityValidateHandlers<IUserListEntity> init()
        {
            return new EntityValidateHandlers<IUserListEntity>(
                new ValidateHandler<IUserListEntity, ResultService>(ValidateDates)
                );
        }

        /// <summary>
        /// Validate the start and end dates of the user list.
        /// </summary>
        /// <param name="UserList"></param>
        /// <param name="result"></param>
        static void ValidateDates(IUserListEntity UserList, ResultService result)
        {
            // Both dates must fall on or after 1 January 2000; only the date part is compared.
            DateTime MinDate = new DateTime(2000, 1, 1);

            if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, UserList.LatestModifiedDateStart, MinDate) < 0)
            {
                result.AppendLine(STRUtils.Format(SR.StartDateMinimum, MinDate.ToShortDateString()));
                result.IsError = true;
                // Returns on the first failure, so a bad start date hides a bad end date.
                return;
            }

            if (DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, UserList.LatestModifiedDateEnd, MinDate) < 0)
            {
                result.AppendLine(STRUtils.Format(SR.EndDateMinimum, MinDate.ToShortDateString()));
                result.IsError = true;
                return;
            }
        }

        protected override EntityValidateHandlers<IUserListEntity> ValidateHandlers
        {
            get { return handlers; }
        }
    }

    /// <summary>
    /// User list entity class
    /// </summary>
    [Serializable()]
    [XmlRoot("UserList")]
    [ServiceValidator(typeof(UserListValidator))]
    public class UserListEntity : BaseEntity, IUserListEntity
	{
        DateTime startLatestModifiedDate;
        DateTime endLatestModifiedDate;

        List<UserIdEntity> userList;
		/// <summary>Date min for the user modifications</summary>
		public DateTime LatestModifiedDateStart
		{
			get { return startLatestModifiedDate; }
			set { startLatestModifiedDate = value; }
		}

		/// <summary>Date max for the user modifications</summary>
		public DateTime LatestModifiedDateEnd
		{
            get { return endLatestModifiedDate; }
            set { endLatestModifiedDate = value; }
		}

        protected override void ExpliciteDispose()
        {
            base.ExpliciteDispose();
            // Unlike the setter, this disposes the entries without clearing the list, and only
            // after the base dispose.
            CollectionUtils.DisposeAll<UserIdEntity>(this.userList); 
        }

        internal UserListEntity()
        {
            userList = new List<UserIdEntity>();
            // Both dates start at today's value from DateUtils; the start is then moved two hours
            // earlier, for example 10:00 becomes 08:00, or the previous day at 22:00 if today
            // starts at midnight.
            startLatestModifiedDate = endLatestModifiedDate = DateUtils.Aujourdhui();
			
			// Two-hour safety margin on the start date
			startLatestModifiedDate = this.startLatestModifiedDate.AddHours(-2);
        }

        /// <summary>User id list</summary>
		[XmlArray("UsersID")]
		[XmlArrayItem("UserID")]
        public UserIdEntity[] UserListID
        {
            get { return userList.ToArray(); }
            set 
			{
                // Old entries that are not in the new value are disposed before the new ones are
                // added; a null value throws after that disposal.
                CollectionUtils.ClearAndDispose<UserIdEntity>(userList, value);
                userList.AddRange(value); 
			}
        }

		IUserIdEntity[] IUserListEntity.UserList { get { return UserListID; } }
	}
}
