// ClienteFornitoreMGBizDal names the connection types relative to SolraDex.AlyCE.Common
// ("Authentication.IConnectionProvider").
global using Authentication = SolraDex.AlyCE.Common.Authentication;
