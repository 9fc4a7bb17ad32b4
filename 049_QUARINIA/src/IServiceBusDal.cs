/*
 * COM contract for a data-access object that holds a session and a Token, and sends, resumes and
 * deletes IServiceBusDs data.
 */
using System.Runtime.InteropServices;

namespace QUARINIA
{
    [ComVisible(true)]
    [Guid("149268fc-819f-47f4-b15f-209de29f0abf")]
    public interface IServiceBusDal
    {
        object PropertiesSession { get; set; }

        string Token { get; set; }

        IServiceBusDs ResumeData();

        string SendData(IServiceBusDs DS);

        bool DeleteData();
    }
}
