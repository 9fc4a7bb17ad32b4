/*
 * Carries retcod and message plus an IJndiJdbcDataSource; no class interface is generated, so COM
 * sees only the IResponseJndiJdbcDataSource members.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_REPORTSERVICES.COMClasses
{
    [ComVisible(true)]
    [Guid("7339686C-8572-4647-8414-2D9879C4F819")]
    [ClassInterface(ClassInterfaceType.None)]
    class ResponseJndiJdbcDataSource : Interfaces.IResponseJndiJdbcDataSource
    {

        public int retcod { get; set; }
        public string message { get; set; }
        public Interfaces.IJndiJdbcDataSource jndiJdbcDataSource { get; set; }
    }
}
