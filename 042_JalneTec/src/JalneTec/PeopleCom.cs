/*
 * Wraps a Subject as a person search item.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("e3805238-d1e2-4a66-8c9e-beacf113d207")]
    [ClassInterface(ClassInterfaceType.None)]
    public class PeopleCom : IPeopleCom
    {
        public PeopleCom(Subject people)
        {
            // With no person_info, dati_anagrafici stays null, which hides the address even when
            // the Subject has one.
            if(people.person_info != null)
                dati_anagrafici = new PeopleAnagDataCom(people);
        }
        public IPeopleAnagDataCom dati_anagrafici { get; set; }
    }
}
