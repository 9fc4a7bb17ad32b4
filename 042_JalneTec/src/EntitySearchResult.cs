/*
 * Search result split into companies and people, each with a total count, plus an error.
 */
using System.Collections.Generic;

public class EntitySearchResult
{

    public int companiesTotalNumber { get; set; }
    public int peopleTotalNumber { get; set; }
    public List<Company> companies { get; set; }
    public List<People> people { get; set; }
    public ResponseError ResponseError { get; set; }

}
