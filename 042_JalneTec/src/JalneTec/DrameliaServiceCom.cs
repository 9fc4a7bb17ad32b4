/*
 * Turns DrameliaServiceWrap results into COM response objects. An error carrying a positive status
 * becomes an InvalidOperationException instead of a result. The API returns one subject list, so
 * search results are split into a company list or a person list according to the filter that was
 * asked for. Initialize reduces the wrapper's ServerResponse to a bool.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;


namespace JalneTec
{
    /// <summary>
    /// COM entry point; every method forwards to one DrameliaServiceWrap held for the object's
    /// lifetime.
    /// </summary>
    [ComVisible(true)]
    [Guid("a4904657-861c-4285-8acb-ae9750182d2d")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DrameliaServiceCom : IDrameliaServiceCom
    {
        /// <summary>
        /// Created in the constructor and reused by every call; Terminate forwards to it but does
        /// not replace or release it.
        /// </summary>
        private DrameliaServiceWrap _drameliaWrap;

        public DrameliaServiceCom()
        {
            _drameliaWrap = new DrameliaServiceWrap();
        }

        public IEntityProfileResponseCom EntityProfile(string subjectId)
        {
            return InternalEntityProfile(subjectId);
        }

        public IEntitySearchResponseCom EntitySearch(string searchText, EntitySearchFilterTypeCom entitySearchFilterType, bool excludeCC)
        {
            return InternalEntitySearch(searchText, entitySearchFilterType, excludeCC);
        }

        /// <summary>
        /// Returns true when the wrapper's checks report no error; the error text stays in the
        /// wrapper's log and ServerResponse.
        /// </summary>
        public bool Initialize(string codLingua, string companyCode, string connectionStringName, string permissionContext, string usr)
        {
          
            return InternalInitialize(codLingua,companyCode, connectionStringName, permissionContext, usr);
            
        }
        public void Terminate()
        {
            _drameliaWrap.Terminate();
        }

        #region private

      

        private IEntityProfileResponseCom InternalEntityProfile(string subjectId) 
        {
            EntityProfileResult result;
            result = _drameliaWrap.EntityProfile(subjectId);
            
                     

            // An error with status 0 or below is ignored and the profile is still wrapped. Status
            // 404, for example, throws "StatusCode 404: <errorCode> - <errorDescription>.".
            if (result.ResponseError !=null)
            {
                if (result.ResponseError.status > 0)
                {
                    var message = string.Format("StatusCode {0}: {1} - {2}.", result.ResponseError.status, result.ResponseError.errorCode, result.ResponseError.errorDescription);
                    throw new InvalidOperationException(message);
                }
            }



            return new EntityProfileResponseCom(result);
        }


        private IEntitySearchResponseCom InternalEntitySearch(string searchText, EntitySearchFilterTypeCom entitySearchFilterType, bool excludeCC) 
        {

            EntitySearchFilterType? wrapkeyFilter;
            AdvancedEntitySearchResult result;
            // ALL maps to null, meaning no filter. Other values are cast by their number, so
            // EntitySearchFilterTypeCom and EntitySearchFilterType must keep matching numeric
            // values.
            if (entitySearchFilterType == EntitySearchFilterTypeCom.ALL)
                wrapkeyFilter = null;
            else
                wrapkeyFilter = (EntitySearchFilterType)entitySearchFilterType;

            result = _drameliaWrap.EntitySearch(searchText, wrapkeyFilter, excludeCC);
                       
            
            if (result.ResponseError !=null)
            {
                if (result.ResponseError.status > 0)
                {
                    var message = string.Format("StatusCode {0}: {1} - {2}.", result.ResponseError.status, result.ResponseError.errorCode, result.ResponseError.errorDescription);
                    throw new InvalidOperationException(message);
                }
            }


            EntitySearchResponseCom response = new EntitySearchResponseCom();

            // The API gives a single total, which is reported as companies unless the filter was
            // PEOPLE_ONLY. For example, a total of 7 with PEOPLE_ONLY gives PeopleTotalNumber 7
            // and CompaniesTotalNumber 0.
            response.CompaniesTotalNumber = result.subjects_total_number;
            response.PeopleTotalNumber = 0;

            if (wrapkeyFilter != null)
            {
                if (Convert.ToString(wrapkeyFilter) == "PEOPLE_ONLY")
                {
                    response.PeopleTotalNumber = result.subjects_total_number;
                    response.CompaniesTotalNumber = 0;
                }
                   
            }



            // At most one of the two counts is positive, so each subject is wrapped as either
            // CompanyCom or PeopleCom, never both. Companies and Peoples stay null when the total
            // is 0.
            if (result.subjects_total_number > 0)
            {
                if (response.CompaniesTotalNumber > 0)
                {
                    List<CompanyCom> companies = new List<CompanyCom>();
                    // Relies on Subjects being non-null whenever the total is positive.
                    foreach (Subject item in result.Subjects)
                    {

                        companies.Add(new CompanyCom(item));
                    }

                    response.Companies = companies;
                }

                if (response.PeopleTotalNumber > 0)
                {
                    List<PeopleCom> peoples = new List<PeopleCom>();
                    foreach (Subject item in result.Subjects)
                    {

                        peoples.Add(new PeopleCom(item));
                    }
                    response.Peoples = peoples;

                }
            }

            return response;
        }
       
        private bool InternalInitialize(string codLingua, string companyCode, string connectionStringName, string permissionContext, string usr)
        {

            ServerResponse response = new ServerResponse();           
            response = _drameliaWrap.Initialize(codLingua, companyCode, connectionStringName, permissionContext, usr);

            // The wrapper catches validation failures into ServerResponse, so COM callers see only
            // false.
            return !response.hasError();
        }


        #endregion private
    }

}
