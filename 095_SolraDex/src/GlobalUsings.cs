// The entities name the validation attributes relative to their namespace ("[Validations.Mandatory]").
global using Validations = SolraDex.AlyCE.DomainModel.Validations;
