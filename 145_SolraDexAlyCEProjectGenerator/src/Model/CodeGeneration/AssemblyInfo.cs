using System;
using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.IO;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration
{
    public class AssemblyInfo
    {
        private const string SolraDexSoftwareSpa = "SolraDex Software SPA";
        private const string DefaultLocation = @"Properties\AssemblyInfo.cs";
        private const string DefaultVersion = "1.0.0.0";
        private readonly string _assemblyName;
        private readonly string _location;
        private readonly IList<string> _additionalAssemblyInformation;

        public AssemblyInfo(string assemblyName, string location)
        {
            if (string.IsNullOrEmpty(assemblyName)) throw new ArgumentNullException("assemblyName");
            if (string.IsNullOrEmpty(location)) throw new ArgumentNullException("location");
            _assemblyName = assemblyName;
            _location = location;
            _additionalAssemblyInformation = new List<string>();
        }

        public string Title
        {
            get { return _assemblyName; }
        }
        public string Product
        {
            get { return _assemblyName; }
        }
        public string Company
        {
            get { return SolraDexSoftwareSpa; }
        }
        public string Year
        {
            get { return Convert.ToString(DateTime.Today.Year); }
        }
        public string Version
        {
            get { return DefaultVersion; }
        }
        public string FileVersion
        {
            get { return DefaultVersion; }
        }
        public string FileName
        {
            get { return FileUtils.Combine(_location,DefaultLocation); }
        }

        public IList<string> AdditionalAssemblyInformations
        {
            get { return _additionalAssemblyInformation; }
        }

        protected bool Equals(AssemblyInfo other)
        {
            return string.Equals(_assemblyName, other._assemblyName);
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != GetType()) return false;
            return Equals((AssemblyInfo) obj);
        }

        public override int GetHashCode()
        {
            return _assemblyName.GetHashCode();
        }

        public override string ToString()
        {
            return string.Format("Title: {0}, Version: {1}, FileName: {2}", Title, Version, FileName);
        }
    }
}
