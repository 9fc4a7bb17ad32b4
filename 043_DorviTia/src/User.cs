/*
 * Declares the COM contracts for reading users. IUsers.GetAllUser takes an auth token and returns
 * an IUserResponse; its Data is an IListUsers, which callers walk with countRows and
 * GetValue(index) to reach IWebApiUserWrap records. User ids are int here, while company ids are
 * double.
 */
using System;
using System.Runtime.InteropServices;

namespace DorviTia
{
    #region interfaceUser
    [ComVisible(true)]
    [Guid("847b5543-74eb-49ca-a922-090811499c54")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IUsers
    {
        [DispId(1)]
        IUserResponse GetAllUser(string authToken);
    }

    [ComVisible(true)]
    [Guid("4188c02b-d7d7-40f8-951c-2e2bb28c181f")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IUserResponse
    {
        [DispId(1)]
        int Status { get; set; }

        [DispId(2)]
        string Message { get; set; }

        /// <summary>
        /// Data is a list object rather than an IEnumerable, so COM callers index into it and do
        /// not enumerate it.
        /// </summary>
        [DispId(3)]
        IListUsers Data { get; set; }
    }

    [ComVisible(true)]
    [Guid("060340ac-558f-48aa-b286-bab99a56d52b")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IWebApiUserWrap
    {
        [DispId(1)]
        DateTime createdDate { get; set; }

        [DispId(2)]
        int id { get; set; }

        [DispId(3)]
        string name { get; set; }

        [DispId(4)]
        string surname { get; set; }

        [DispId(5)]
        string userAccount { get; set; }        
    }

    [ComVisible(true)]
    [Guid("2c1a334a-6fe1-4749-86b6-037b62a321f6")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IListUsers
    {
        [DispId(1)]
        IWebApiUserWrap GetValue(int index);

        [DispId(2)]
        int countRows();
    }
    #endregion interfaceUser
}
