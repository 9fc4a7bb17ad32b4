/*
 * Pairs an integer retcod and message with an IJdbcDataSource; its fixed Guid keeps a stable COM
 * class identity, reached only via IResponseJdbcDataSource.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_REPORTSERVICES.COMClasses
{
    [ComVisible(true)]
    [Guid("7ABBD414-40C4-483B-8A52-D8D4353D226D")]
    [ClassInterface(ClassInterfaceType.None)]
    class ResponseJdbcDataSource : Interfaces.IResponseJdbcDataSource
    {

        public int retcod { get; set; }
        public string message { get; set; }
        public Interfaces.IJdbcDataSource jdbcDataSource { get; set; }
    }
}
