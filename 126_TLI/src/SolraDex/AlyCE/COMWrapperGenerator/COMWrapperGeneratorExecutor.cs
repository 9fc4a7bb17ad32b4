/*
 * Reads a COM type library through TLI, sorts its visible type infos into a model of classes,
 * enums and structs, and writes C# source for the model elements a caller has checked into a
 * Visual Studio project through DTE automation. InitModel loads the library into TypeLibInfo and
 * calls BuildModel, which fills Model and raises ModelBuilded. GenerateCode(project) then walks
 * the same filtered list, writes one file per checked element (plus an events file for
 * two-interface classes) under a COMInterfaces folder and adds each file to the project.
 * GenerateCode(path, out error) first creates a solution and class-library project itself. All
 * generated text is built by string concatenation from merged member dictionaries, so TypeLibInfo
 * and Model must be set before either GenerateCode runs.
 */
using EnvDTE;
using EnvDTE100;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Threading;
using TLI;
using VSLangProj;

namespace SolraDex.AlyCE.COMWrapperGenerator
{
    /// <summary>
    /// Shared through GetInstance, so TypeLibInfo and Model persist between calls to InitModel,
    /// BuildModel, ClearModel and GenerateCode from any caller.
    /// </summary>
    public class COMWrapperGeneratorExecutor
    {
        #region COM Object info

        /// <summary>
        /// One entry per type info in the library; TypeInfoIndex is its 1-based position in
        /// TypeLibInfo.TypeInfos, the index every later lookup uses.
        /// </summary>
        private class COMObjectInfo
        {
            #region Properties

            public short TypeInfoIndex { get; internal set; }
            public string InterfaceName { get; internal set; }
            /// <summary>
            /// Stays 0 unless GetFilteredObjectsList finds that this "__"-prefixed entry has a
            /// visible counterpart, in which case it holds that counterpart's 1-based index and the
            /// entry is excluded from the filtered list.
            /// </summary>
            public short BelongToInterface { get; internal set; }
            public bool IsHidden { get; internal set; }

            #endregion

            public COMObjectInfo(short typeInfoIndex, string interfaceName, short belongToInterface, bool isHidden)
            {
                this.TypeInfoIndex = typeInfoIndex;
                this.InterfaceName = interfaceName;
                this.BelongToInterface = belongToInterface;
                this.IsHidden = isHidden;
            }
        }

        #endregion

        #region COM Member info

        /// <summary>
        /// Member kind derived from the TLI invoke kind in GetCOMMemberType; COMConstant is the
        /// fallback for every invoke kind not matched there.
        /// </summary>
        private enum COMMemberType
        {
            COMEvent = 0,
            COMMethod,
            COMProperty,
            COMConstant
        }

        /// <summary>
        /// Merged view of every member that shares a name after GetCOMMemberName: Index, Type,
        /// Parameters and ReturningValue come from the first member seen, while get and put/putref
        /// entries for the same name only add to the two property flags.
        /// </summary>
        private class COMMemberInfo
        {
            #region Properties

            /// <summary>
            /// 1-based position in the TLI Members collection of the first member with this name;
            /// the event generators use it to read MemberId back from that collection.
            /// </summary>
            public Int16 Index { get; internal set; }

            public string Name { get; internal set; }

            public COMMemberType Type { get; internal set; }

            /// <summary>
            /// Both flags start false in the constructor and are only ever turned on by
            /// GetMembersDictionary as matching get or put members are found.
            /// </summary>
            public bool HasPropertyGet { get; set; }

            public bool HasPropertySet { get; set; }

            public IList<COMMemberInfoParameter> Parameters { get; internal set; }

            public COMMemberInfoParameter ReturningValue { get; internal set; }

            #endregion

            public COMMemberInfo(Int16 index, string name, COMMemberType type, IList<COMMemberInfoParameter> parameters, COMMemberInfoParameter returningValue)
            {
                this.Index = index;
                this.Name = name;
                this.Type = type;
                this.HasPropertyGet = false;
                this.HasPropertySet = false;
                this.Parameters = parameters;
                this.ReturningValue = returningValue;
            }

            /// <summary>
            /// Builds a C# parameter list in parentheses from "type name" pairs separated by ", ",
            /// prefixing "ref " for pointer parameters when generateRefClause is true and appending
            /// " = default" when one exists. With no parameters it returns an empty string rather
            /// than "()", so every caller adds "()" itself. Example: an int a and a pointer string
            /// b with generateRefClause true give "(int a, ref string b)"; with false they give
            /// "(int a, string b)".
            /// </summary>
            public string GetLiteralParameters(bool generateRefClause)
            {
                string literalParams = string.Empty;
                bool isFirstParam = true;

                if (this.Parameters == null || !this.Parameters.Any())
                    return literalParams;

                foreach (var param in this.Parameters)
                {
                    // The first parameter opens the parenthesis; every later one is preceded by a
                    // comma separator.
                    literalParams += (isFirstParam == true) ? "(" : ", ";
                    isFirstParam = false;

                    if (generateRefClause && param.IsRef)
                    {
                        literalParams += "ref ";
                    }
                    literalParams += param.Type;
                    literalParams += " ";
                    literalParams += param.Name;

                    // GetMemberParameter always supplies a non-null string here, with "" meaning
                    // the parameter has no default.
                    if (param.DefaultValue.Length > 0)
                    {
                        literalParams += " = ";
                        literalParams += param.DefaultValue;
                    }
                }
                literalParams += ")";
                return literalParams;
            }

            /// <summary>
            /// Same bracketed form as GetLiteralParameters but with names only, e.g. "(a, b)"; the
            /// sink code uses it as the argument list when constructing the generated EventArgs.
            /// Empty parameters give an empty string.
            /// </summary>
            public string GetLiteralParametersOnlyNames()
            {
                string literalParams = string.Empty;
                bool isFirstParam = true;

                if ((this.Parameters == null) || !this.Parameters.Any())
                    return literalParams;

                foreach (var param in this.Parameters)
                {
                    literalParams += (isFirstParam == true) ? "(" : ", ";
                    isFirstParam = false;

                    literalParams += param.Name;
                }
                literalParams += ")";
                return literalParams;
            }
        }

        /// <summary>
        /// Describes one parameter, and is also reused for a return value, which
        /// GetMemberReturningValue builds with index 0, an empty name, no ref and no default.
        /// </summary>
        private class COMMemberInfoParameter
        {
            #region Properties

            public Int16 Index { get; internal set; }

            public string Name { get; internal set; }

            public string Type { get; internal set; }

            /// <summary>
            /// True when TLI reports a pointer level above zero; such parameters become "ref" in
            /// generated sink and dispatch signatures.
            /// </summary>
            public bool IsRef { get; internal set; }

            /// <summary>
            /// Already formatted as C# source text (quoted string, lowercase boolean, or ToString
            /// output), or "" when there is no default.
            /// </summary>
            public string DefaultValue { get; internal set; }

            #endregion

            public COMMemberInfoParameter(Int16 index, string name, string type, bool isRef, string defaultValue)
            {
                this.Index = index;
                this.Name = name;
                this.Type = type;
                this.IsRef = isRef;
                this.DefaultValue = defaultValue;
            }
        }

        #endregion

        #region Singleton

        /// <summary>
        /// Created lazily by GetInstance and never reset, so the first instance serves the process
        /// for its lifetime.
        /// </summary>
        private static COMWrapperGeneratorExecutor _instance = null;

        private COMWrapperGeneratorExecutor()
        {
        }

        public static COMWrapperGeneratorExecutor GetInstance()
        {
            if (_instance == null)
                _instance = new COMWrapperGeneratorExecutor(); ;

            return _instance;
        }

        #endregion

        #region Public members

        #region Properties

        /// <summary>
        /// Set by InitModel after a successful load; BuildModel, GetFilteredObjectsList and the
        /// code generators read it without a null check, so it must be assigned first.
        /// </summary>
        public TLI.TypeLibInfo TypeLibInfo { get; set; }

        /// <summary>
        /// Null until BuildModel runs and again after ClearModel; FindCheckedElement reads it
        /// during GenerateCode, so a model must exist before generating.
        /// </summary>
        public ModelRoot Model { get; internal set; }

        #endregion

        #region Event handlers

        /// <summary>
        /// Raised at the end of BuildModel, after every element list has been filled; handlers
        /// receive this instance and an empty EventArgs.
        /// </summary>
        public delegate void ModelBuildedEventHandler(object sender, EventArgs e);
        public event ModelBuildedEventHandler ModelBuilded;

        /// <summary>
        /// Raised by ClearModel after Model has been set to null.
        /// </summary>
        public delegate void ModelClearedEventHandler(object sender, EventArgs e);
        public event ModelClearedEventHandler ModelCleared;

        /// <summary>
        /// Raised only after GenerateCode(project) has written and added every checked element's
        /// files.
        /// </summary>
        public delegate void GeneratedCodeEventHandler(object sender, EventArgs e);
        public event GeneratedCodeEventHandler GeneratedCode;

        #endregion

        #region Public methods

        /// <summary>
        /// Validates the path, loads the type library, then rebuilds the model. Loading errors are
        /// rethrown as InvalidOperationException carrying only the inner message, not the inner
        /// exception.
        /// </summary>
        public void InitModel(string libraryPath)
        {
            // An empty string is reported with the same ArgumentNullException as null.
            if (String.IsNullOrEmpty(libraryPath)) throw new ArgumentNullException("libraryPath");
            if (!File.Exists(libraryPath)) throw new InvalidOperationException("File selected NOT Exists");

            try
            {
                // TypeLibInfo is assigned only after TypeLibInfoFromFile returns, so a failed load
                // leaves the previously loaded library in place.
                TLIApplication TLIApp = new TLIApplication();
                this.TypeLibInfo = TLIApp.TypeLibInfoFromFile(libraryPath);
            }
            catch (Exception ex)
            {
                throw new InvalidOperationException(String.Format("Invalid COM Object\n{0}", ex.Message));
            }

            // Reached only after a successful load, so Model always reflects the newly loaded
            // library when ModelBuilded fires from here.
            BuildModel();
        }

        /// <summary>
        /// Drops only Model; TypeLibInfo is kept, so BuildModel can rebuild from the same library
        /// without reloading the file.
        /// </summary>
        public void ClearModel()
        {
            this.Model = null;

            if (ModelCleared != null)
                ModelCleared(this, new EventArgs());
        }

        /// <summary>
        /// Replaces Model with a fresh ModelRoot named after the library and adds one element per
        /// filtered type info, choosing the list by type kind. Any check states a caller had set on
        /// the previous model are lost.
        /// </summary>
        public void BuildModel()
        {
            this.Model = new ModelRoot(this.TypeLibInfo.Name);

            // Empties the three lists so they hold only the entries added below, whatever the
            // ModelRoot constructor put in them.
            this.Model.ClassType.Elements.Clear();
            this.Model.EnumType.Elements.Clear();
            this.Model.StructType.Elements.Clear();

            IList<COMObjectInfo> filteredObjectList = this.GetFilteredObjectsList();
            foreach (COMObjectInfo comObject in filteredObjectList)
            {
                TLI.TypeInfo typeInfo = this.TypeLibInfo.TypeInfos[comObject.TypeInfoIndex];

                switch (typeInfo.TypeKind)
                {
                    case TypeKinds.TKIND_ENUM:
                        this.Model.EnumType.Elements.Add(new ModelElement(comObject.InterfaceName));
                        break;
                    case TypeKinds.TKIND_RECORD:
                        this.Model.StructType.Elements.Add(new ModelElement(comObject.InterfaceName));
                        break;
                    default:
                        // A type with exactly two implemented interfaces is treated as a class
                        // with events; ProcessClass, ProcessClassEvents and GenerateCode use the
                        // same test, so the model flag and the generated files agree.
                        bool isClassWithEvents = (typeInfo.Interfaces.Count == 2);
                        // Every kind other than enum and record, including coclasses, interfaces
                        // and dispatch interfaces, lands in the class list.
                        this.Model.ClassType.Elements.Add(new ModelElement(comObject.InterfaceName, isClassWithEvents));
                        break;
                }
            }

            if (ModelBuilded != null)
                ModelBuilded(this, new EventArgs());
        }

        /// <summary>
        /// Blocks until project.Object can be cast to VSProject, sleeping 5 seconds before each
        /// attempt and ignoring any exception, with no time limit. It then writes a .cs file for
        /// every filtered type whose model element is checked, into &lt;project
        /// dir&gt;\COMInterfaces, overwriting existing files, and adds each file to the project.
        /// </summary>
        public void GenerateCode(EnvDTE.Project project)
        {
            VSProject vsProject = null;
            while (vsProject == null)
            {
                try
                {
                    Thread.Sleep(5000);
                    vsProject = (VSProject) project.Object;
                }
                catch
                {
                }
            }

            DirectoryInfo  projectDirInfo = new FileInfo(project.FileName).Directory;

            // Generated types go into "<root>.COMInterfaces"; e.g. root namespace "Foo" gives
            // namespace "Foo.COMInterfaces" in folder "<project dir>\COMInterfaces".
            string  rootNamespace = (string)project.Properties.Item("RootNamespace").Value;
            IEnumerable<VSLangProj.Reference> references = vsProject.References.Cast<VSLangProj.Reference>();

            string  interfaceNamespace = string.Format("{0}.COMInterfaces", rootNamespace);
            string  interfaceDirectory = Path.Combine(projectDirInfo.FullName, "COMInterfaces");

            // Uses the same filter as BuildModel, so the names here match the model element names
            // FindCheckedElement compares against.
            IList<COMObjectInfo> filteredObjectList = this.GetFilteredObjectsList();
            foreach (COMObjectInfo comObject in filteredObjectList)
            {
                TLI.TypeInfo typeInfo = this.TypeLibInfo.TypeInfos[comObject.TypeInfoIndex];

                switch (typeInfo.TypeKind)
                {
                        #region TKIND_ENUM

                    case TypeKinds.TKIND_ENUM:
                        {
                            // Only elements the caller left checked in the model produce a file.
                            if (this.FindCheckedElement(EnumModelType.ModelTypeEnum, comObject.InterfaceName))
                            {
                                var codeFilePath = Path.Combine(interfaceDirectory, comObject.InterfaceName + ".cs");
                                var codeBehind = this.ProcessEnum(typeInfo, comObject.InterfaceName, interfaceNamespace);

                                // CreateDirectory does nothing when the folder already exists, so
                                // repeated generation reuses it.
                                Directory.CreateDirectory(Path.GetDirectoryName(codeFilePath));
                                File.WriteAllText(codeFilePath, codeBehind);

                                project.ProjectItems.AddFromFile(codeFilePath);
                            }
                        }
                        break;

                        #endregion

                        #region TKIND_RECORD

                    case TypeKinds.TKIND_RECORD:
                        {
                            if (this.FindCheckedElement(EnumModelType.ModelTypeStruct, comObject.InterfaceName))
                            {
                                var codeFilePath = Path.Combine(interfaceDirectory, comObject.InterfaceName + ".cs");
                                var codeBehind = this.ProcessStruct(typeInfo, comObject.InterfaceName, interfaceNamespace);

                                Directory.CreateDirectory(Path.GetDirectoryName(codeFilePath));
                                File.WriteAllText(codeFilePath, codeBehind);

                                project.ProjectItems.AddFromFile(codeFilePath);
                            }
                        }
                        break;

                        #endregion

                        #region Default

                    default:
                        {
                            if (this.FindCheckedElement(EnumModelType.ModelTypeClass, comObject.InterfaceName))
                            {
                                var codeFilePath = Path.Combine(interfaceDirectory, comObject.InterfaceName + ".cs");
                                var codeBehind = this.ProcessClass(typeInfo, comObject.InterfaceName, interfaceNamespace);

                                Directory.CreateDirectory(Path.GetDirectoryName(codeFilePath));
                                File.WriteAllText(codeFilePath, codeBehind);

                                // Waits 100 ms between writing the file and adding it to the
                                // project, here and for the events file below.
                                Thread.Sleep(100);
                                project.ProjectItems.AddFromFile(codeFilePath);

                                // The interface from ProcessClass inherits "<Name>Events", which
                                // is defined only in this second file, so both files are needed
                                // for the project to compile.
                                if (typeInfo.Interfaces.Count == 2)
                                {
                                    var codeFileEventsPath = Path.Combine(interfaceDirectory, comObject.InterfaceName + "Events.cs");
                                    var codeBehindEvents = this.ProcessClassEvents(typeInfo, comObject.InterfaceName, interfaceNamespace);

                                    Directory.CreateDirectory(Path.GetDirectoryName(codeFileEventsPath));
                                    File.WriteAllText(codeFileEventsPath, codeBehindEvents);

                                    Thread.Sleep(100);
                                    project.ProjectItems.AddFromFile(codeFileEventsPath);
                                }
                            }
                        }
                        break;

                        #endregion
                }
            }

            if (GeneratedCode != null)
                GeneratedCode(this, new EventArgs());
        }

        /// <summary>
        /// Starts Visual Studio through COM, trying the listed DTE ProgIDs from 15.0 down to 10.0,
        /// creates a solution and C# class-library project named after the DLL under the Desktop's
        /// COMWRAPPER folder, generates the checked code into it, removes the template's Class1.cs
        /// and saves. Returns false with an error text when no ProgID resolves or when any step
        /// throws, in which case error holds the stack trace rather than the message.
        /// </summary>
        public bool GenerateCode(string path, out string error)
        {
            error = null;
            var dteClsId = Type.GetTypeFromProgID("VisualStudio.DTE.15.0");
            if (dteClsId == null) dteClsId = Type.GetTypeFromProgID("VisualStudio.DTE.14.0");
            if (dteClsId == null) dteClsId = Type.GetTypeFromProgID("VisualStudio.DTE.12.0");
            if (dteClsId == null) dteClsId = Type.GetTypeFromProgID("VisualStudio.DTE.11.0");
            if (dteClsId == null) dteClsId = Type.GetTypeFromProgID("VisualStudio.DTE.10.0");
            if (dteClsId == null)
            {
                error = "Unable to proceed: Visual studio 2010 or higher required";
                return false;
            }
            try
            {
                // Passing true for nonPublic lets Activator use a non-public default constructor;
                // for a COM type this starts a new DTE instance.
                object obj = Activator.CreateInstance(dteClsId, true);
                EnvDTE80.DTE2 dteCore = (EnvDTE80.DTE2)obj;
                Solution4 sln = (Solution4)dteCore.Solution;
                var dllName = path;
                // Takes the text after the last backslash and removes ".dll" from it; e.g.
                // "C:\libs\Foo.dll" gives "Foo". Forward slashes are not treated as separators.
                var name = dllName.Substring(dllName.LastIndexOf("\\") + 1).Replace(".dll", "");
                // Every run reuses "<Desktop>\COMWRAPPER", creating it only when missing.
                var solutionPath = string.Format("{0}\\COMWRAPPER", Environment.GetFolderPath(Environment.SpecialFolder.Desktop));
                if (!Directory.Exists(solutionPath))
                    Directory.CreateDirectory(solutionPath);
                sln.Create(solutionPath, string.Format("{0}.sln", name));
                sln.SaveAs(string.Format("{0}\\{1}.sln", solutionPath, name));
                sln.DTE.MainWindow.Visible = true;
                // The project goes into a subfolder named after the library and is built from the
                // C# "ClassLibrary.zip" template.
                var project = this.CreateProject(sln, name, string.Format("{0}.csprj", name), "ClassLibrary.zip", "CSharp");

                // When AddFromTemplate returns null, polls every 100 ms for the solution's first
                // project, ignoring exceptions, with no time limit.
                while (project == null)
                {
                    Thread.Sleep(100);
                    try
                    {
                        project = sln.Projects.Cast<Project>().FirstOrDefault();
                    }
                    catch
                    {
                    }
                }

                // Requires Model to be built and checked beforehand; this call also raises
                // GeneratedCode.
                this.GenerateCode(project);

                // Deletes the template's default Class1.cs when ProjectItems.Item returns it, so
                // only generated files remain.
                var item = project.ProjectItems.Item("Class1.cs");
                if (item != null) item.Delete();
                project.Save();
                // Saves the solution again so the saved file includes the new project and its
                // generated items.
                sln.SaveAs(string.Format("{0}\\{1}.sln", solutionPath, name));
            }
            catch (Exception ex)
            {
                error = ex.StackTrace;
                return false;
            }
            return true;
        }
        #endregion

        #region Private methods

        /// <summary>
        /// Places the project in a folder beside the solution file, e.g.
        /// "&lt;Desktop&gt;\COMWRAPPER\Foo.sln" with subfolder "Foo" gives
        /// "&lt;Desktop&gt;\COMWRAPPER\Foo\". The trailing backslash is added because the
        /// destination is passed as a folder; Exclusive false adds the project to the open solution
        /// instead of closing it.
        /// </summary>
        private Project CreateProject(Solution4 sln, string projectSubFolder, string projectName, string projectTemplateName, string language)
        {
            var dir = sln.FileName;
            var directory = Path.GetDirectoryName(dir);
            string templateString;
            var projectPath = Path.Combine(directory, projectSubFolder);
            if (!projectPath.EndsWith("\\")) projectPath += "\\";
            templateString = sln.GetProjectTemplate(projectTemplateName, language);
            return sln.AddFromTemplate(templateString, projectPath, projectName, false);
        }

        /// <summary>
        /// True only when the list for the given kind has an element whose name matches exactly,
        /// case included, and which is checked; any other model type returns false.
        /// </summary>
        private bool FindCheckedElement(EnumModelType modelType, string name)
        {
            bool find = false;
            switch (modelType)
            {
                case EnumModelType.ModelTypeClass:
                    find = Model.ClassType.Elements.Any(r => r.Name == name && r.IsChecked);
                    break;

                case EnumModelType.ModelTypeEnum:
                    find = Model.EnumType.Elements.Any(r => r.Name == name && r.IsChecked);
                    break;

                case EnumModelType.ModelTypeStruct:
                    find = Model.StructType.Elements.Any(r => r.Name == name && r.IsChecked);
                    break;
            }
            return find;
        }

        /// <summary>
        /// Two passes. The first records every type info with its hidden flag. The second takes
        /// each visible name starting with "__", strips both underscores and searches the other
        /// visible entries for that exact name, storing a match's index in BelongToInterface (a
        /// later match overwrites an earlier one). Example: visible "__Widget" and "Widget" exclude
        /// "__Widget"; "_Widget" with one underscore is kept. The result keeps visible, unattached
        /// entries in type-info order.
        /// </summary>
        private IList<COMObjectInfo> GetFilteredObjectsList()
        {
            IList<COMObjectInfo> comObjectList = new List<COMObjectInfo>();

            // TLI collections are 1-based, so loops run from 1 through the count inclusive and
            // list positions are index minus one.
            short typeInfoCount = this.TypeLibInfo.TypeInfoCount;
            for (short typeInfoIndex = 1; typeInfoIndex <= typeInfoCount; typeInfoIndex++)
            {
                TLI.TypeInfo typeInfo = this.TypeLibInfo.TypeInfos[typeInfoIndex];
                comObjectList.Add(new COMObjectInfo(typeInfoIndex, typeInfo.Name, 0, this.IsHidden(typeInfo)));
            }

            short typeInfoCounter = 1;
            while (typeInfoCounter <= typeInfoCount)
            {
                COMObjectInfo mainCOMObject = comObjectList[typeInfoCounter - 1];
                if (mainCOMObject.IsHidden)
                {
                    typeInfoCounter++;
                    continue;
                }

                string referenceName = mainCOMObject.InterfaceName;
                if (!referenceName.StartsWith("_"))
                {
                    typeInfoCounter++;
                    continue;
                }

                referenceName = referenceName.Substring(1);
                if (!referenceName.StartsWith("_"))
                {
                    typeInfoCounter++;
                    continue;
                }

                referenceName = referenceName.Substring(1);
                short belongInterfCounter = 1;
                while (belongInterfCounter <= typeInfoCount)
                {
                    // Skips comparing the entry with itself.
                    if (belongInterfCounter == typeInfoCounter)
                    {
                        belongInterfCounter++;
                        continue;
                    }

                    COMObjectInfo belongInterfaceCOMObject = comObjectList[belongInterfCounter - 1];
                    if (belongInterfaceCOMObject.IsHidden)
                    {
                        belongInterfCounter++;
                        continue;
                    }

                    // Hidden entries never become a target, so a "__" name whose counterpart is
                    // hidden stays in the result.
                    if (belongInterfaceCOMObject.InterfaceName.Equals(referenceName))
                        mainCOMObject.BelongToInterface = belongInterfCounter;
                    belongInterfCounter++;
                }
                typeInfoCounter++;
            }

            // Entries with BelongToInterface still 0 are the ones that found no counterpart, plus
            // all names not starting with "__".
            return comObjectList.Where(l => !l.IsHidden && l.BelongToInterface == 0).ToList();
        }

        /// <summary>
        /// True when the FHidden bit is set in the type's AttributeMask, regardless of any other
        /// bits.
        /// </summary>
        private bool IsHidden(TLI.TypeInfo typeInfo)
        {
            return ((typeInfo.AttributeMask & (int)(TypeLibTypeFlags.FHidden)) == (int)(TypeLibTypeFlags.FHidden));
        }

        /// <summary>
        /// Returns complete file text: a using line, the namespace, a public enum with the COM
        /// type's name and its members, using "\n" and tab indentation.
        /// </summary>
        private string ProcessEnum(TLI.TypeInfo typeInfo, string interfaceName, string namespaceName)
        {
            string literalEnum = "";

            literalEnum += "using System;\n\n";
            literalEnum += "namespace ";
            literalEnum += namespaceName;
            literalEnum += "\n{";

            literalEnum += "\n\tpublic enum ";
            literalEnum += interfaceName;
            literalEnum += "\n\t{";

            literalEnum += this.ProcessEnumMembers(typeInfo.Members);

            literalEnum += "\n\t}\n}";

            return literalEnum;
        }

        /// <summary>
        /// Emits "Name = Value" for every member in TLI order, with a comma after all but the last;
        /// e.g. A=0 and B=1 give "\n\t\tA = 0,\n\t\tB = 1". Unlike GetMembersDictionary it does not
        /// skip members with attribute flags.
        /// </summary>
        private string ProcessEnumMembers(TLI.Members members)
        {
            string literalEnumMembers = "";
            for (short memberIndex = 1; memberIndex <= members.Count; memberIndex++)
            {
                TLI.MemberInfo memberInfo = members[memberIndex];

                literalEnumMembers += String.Format("\n\t\t{0} = {1}{2}",
                        memberInfo.Name,
                        memberInfo.Value,
                        (memberIndex < members.Count) ? "," : "");
            }
            return literalEnumMembers;
        }

        /// <summary>
        /// Same file shell as ProcessEnum but with a struct keyword; member lines come from
        /// ProcessClassAndStructMembers, so each record field is written in the form its invoke
        /// kind selects there.
        /// </summary>
        private string ProcessStruct(TLI.TypeInfo typeInfo, string interfaceName, string namespaceName)
        {
            string literalEnum = "";

            literalEnum += "using System;\n\n";
            literalEnum += "namespace ";
            literalEnum += namespaceName;
            literalEnum += "\n{";

            literalEnum += "\n\tpublic struct ";
            literalEnum += interfaceName;
            literalEnum += "\n\t{";

            literalEnum += this.ProcessClassAndStructMembers(typeInfo.Members);

            literalEnum += "\n\t}\n}";

            return literalEnum;
        }

        /// <summary>
        /// For each implemented interface whose name does not start with "__", appends a complete
        /// using/namespace block declaring a public C# interface named after the COM type (not the
        /// interface), deriving IDisposable and, for two-interface types, also
        /// "&lt;Name&gt;Events".
        /// </summary>
        private string ProcessClass(TLI.TypeInfo typeInfo, string interfaceName, string namespaceName)
        {
            string literalInterface = string.Empty;

            // Same two-interface test as BuildModel, so the "<Name>Events" base appears exactly
            // when GenerateCode also writes the events file.
            bool isClassWithEvents = (typeInfo.Interfaces.Count == 2);
            for (short interfaceIndex = 1; interfaceIndex <= typeInfo.Interfaces.Count; interfaceIndex++)
            {
                TLI.InterfaceInfo interfaceInfo = typeInfo.Interfaces[interfaceIndex];
                if (interfaceInfo.Name.StartsWith("__"))
                    continue;

                literalInterface += "using System;\n";
                literalInterface += "using System.Collections;\n";
                literalInterface += "namespace ";
                literalInterface += namespaceName;
                literalInterface += "\n{";

                literalInterface += "\n\tpublic interface ";
                literalInterface += interfaceName;
                literalInterface += " : IDisposable";
                if (isClassWithEvents)
                {
                    literalInterface += ", ";
                    literalInterface += interfaceName;
                    literalInterface += "Events";
                }
                literalInterface += "\n\t{";

                literalInterface += this.ProcessClassAndStructMembers(interfaceInfo.Members);

                literalInterface += "\n\t}\n}";
            }
            return literalInterface;
        }

        /// <summary>
        /// Handles only interfaces whose names start with "__". For each it writes: a public
        /// "&lt;Name&gt;Events" interface whose ComEvents attribute points at the sink; a
        /// COM-imported dispatch interface "UCOMI&lt;Name&gt;Events" whose Guid is the sink's
        /// InterfaceID; a sealed "&lt;Name&gt;EventSink" class deriving ComEventSink and
        /// implementing that dispatch interface; and finally the EventArgs classes and delegates at
        /// namespace level.
        /// </summary>
        private string ProcessClassEvents(TLI.TypeInfo typeInfo, string interfaceName, string namespaceName)
        {
            string literalEvents = string.Empty;

            bool isClassWithEvents = (typeInfo.Interfaces.Count == 2);
            for (short interfaceIndex = 1; interfaceIndex <= typeInfo.Interfaces.Count; interfaceIndex++)
            {
                TLI.InterfaceInfo interfaceInfo = typeInfo.Interfaces[interfaceIndex];
                if (!interfaceInfo.Name.StartsWith("__"))
                    continue;

                literalEvents += "using System;\n";
                literalEvents += "using System.ComponentModel;\n";
                literalEvents += "using System.Runtime.CompilerServices;\n";
                literalEvents += "using System.Runtime.InteropServices;\n";
                literalEvents += "namespace ";
                literalEvents += namespaceName;
                literalEvents += "\n{";

                literalEvents += "\n\t[ComEvents(typeof(";
                literalEvents += interfaceName;
                literalEvents += "EventSink), ";
                literalEvents += interfaceName;
                literalEvents += "EventSink.InterfaceID)]\n";
                literalEvents += "\tpublic interface ";
                literalEvents += interfaceName;
                literalEvents += "Events";
                literalEvents += "\n\t{";
                literalEvents += this.ProcessEventClassMembers(interfaceInfo.Members);
                literalEvents += "\n\t}";

                literalEvents += "\n\n\t[ComImport, Guid(";
                literalEvents += interfaceName;
                literalEvents += "EventSink.InterfaceID), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]\n";
                literalEvents += "\tpublic interface UCOMI";
                literalEvents += interfaceName;
                literalEvents += "Events";
                literalEvents += "\n\t{";
                literalEvents += this.ProcessEventClassUCOMMembers(interfaceInfo.Members);
                literalEvents += "\n\t}";

                literalEvents += "\n\n\t[ClassInterface(ClassInterfaceType.None)]\n";
                literalEvents += "\tpublic sealed class ";
                literalEvents += interfaceName;
                literalEvents += "EventSink : ComEventSink, UCOMI";
                literalEvents += interfaceName;
                literalEvents += "Events";

                // Removes one leading "{" and one trailing "}" so the constant holds the bare GUID
                // text used as the Guid attribute argument.
                string guidConst = interfaceInfo.GUID;
                if (guidConst.StartsWith("{")) guidConst = guidConst.Substring(1);
                if (guidConst.EndsWith("}")) guidConst = guidConst.Remove(guidConst.Length - 1);

                literalEvents += "\n\t{";
                literalEvents += "\n\t\tinternal const string InterfaceID = \"";
                literalEvents += guidConst;
                literalEvents += "\";\n";

                literalEvents += this.ProcessEventClassSinkMembers(interfaceInfo.Members);

                literalEvents += "\n\t}";
                // Emitted after the sink class closes, so the EventArgs classes and delegates sit
                // directly in the namespace.
                literalEvents += this.ProcessEventArgsAndHandlers(interfaceInfo.Members);

                literalEvents += "\n}";
            }
            return literalEvents;
        }

        /// <summary>
        /// Writes one line per merged member, each starting with "\n\t\t". Events leave only that
        /// indentation. Constants give "Type Name;". Methods give "ReturnType Name(params);", with
        /// "void" when the return type text is empty. Properties give "Type Name { get; set; }",
        /// inserting the parameter list after the name for indexed properties, e.g. "object
        /// Item(int index) { get; }"; the accessors present follow the merged get/set flags.
        /// </summary>
        private string ProcessClassAndStructMembers(TLI.Members members)
        {
            string literalMembers = "";

            IDictionary<string, COMMemberInfo> membersDictionary = this.GetMembersDictionary(members);
            foreach (COMMemberInfo comMemberInfo in membersDictionary.Values)
            {
                literalMembers += "\n\t\t";
                switch (comMemberInfo.Type)
                {
                    case COMMemberType.COMEvent:
                        break;

                    case COMMemberType.COMConstant:
                        literalMembers += comMemberInfo.ReturningValue.Type;
                        literalMembers += " ";
                        literalMembers += comMemberInfo.Name;
                        literalMembers += ";";
                        break;

                    case COMMemberType.COMMethod:
                        literalMembers += (comMemberInfo.ReturningValue.Type == "") ? "void" : comMemberInfo.ReturningValue.Type;
                        literalMembers += " ";
                        literalMembers += comMemberInfo.Name;

                        if (comMemberInfo.Parameters.Count == 0)
                            literalMembers += "()";
                        else
                            literalMembers += comMemberInfo.GetLiteralParameters(false);
                        literalMembers += ";";
                        break;

                    case COMMemberType.COMProperty:
                        literalMembers += comMemberInfo.ReturningValue.Type;
                        literalMembers += " ";
                        literalMembers += comMemberInfo.Name;
                        if (comMemberInfo.Parameters.Count > 0)
                            literalMembers += comMemberInfo.GetLiteralParameters(false);

                        literalMembers += " {";

                        if (comMemberInfo.HasPropertyGet)
                            literalMembers += " get;";

                        if (comMemberInfo.HasPropertySet)
                            literalMembers += " set;";

                        literalMembers += " }";
                        break;
                }
            }
            return literalMembers;
        }

        /// <summary>
        /// Every merged member, whatever its kind, becomes an event: "event
        /// &lt;Name&gt;EventHandler &lt;Name&gt;;" when it has parameters, otherwise "event
        /// EventHandler &lt;Name&gt;;". E.g. Change(int v) gives "event ChangeEventHandler Change;"
        /// and Click() gives "event EventHandler Click;", matching the delegates
        /// ProcessEventArgsAndHandlers emits only for members with parameters.
        /// </summary>
        private string ProcessEventClassMembers(TLI.Members members)
        {
            string literalMembers = "";

            IDictionary<string, COMMemberInfo> membersDictionary = this.GetMembersDictionary(members);
            foreach (COMMemberInfo comMemberInfo in membersDictionary.Values)
            {
                literalMembers += "\n\t\t";
                literalMembers += "event ";
                literalMembers += (comMemberInfo.Parameters.Count > 0) ? comMemberInfo.Name : "";
                literalMembers += "EventHandler ";
                literalMembers += comMemberInfo.Name;
                literalMembers += ";";
            }
            return literalMembers;
        }

        /// <summary>
        /// Emits only methods, each as void with MethodImpl and a DispId taken from the original
        /// member's MemberId as four uppercase hex digits, e.g. MemberId 1 gives "DispId(0x0001)".
        /// Pointer parameters keep "ref"; firstMethod puts a blank line between methods but not
        /// before the first.
        /// </summary>
        private string ProcessEventClassUCOMMembers(TLI.Members members)
        {
            string literalMembers = "";
            bool firstMethod = true;

            IDictionary<string, COMMemberInfo> membersDictionary = this.GetMembersDictionary(members);
            foreach (COMMemberInfo comMemberInfo in membersDictionary.Values)
            {
                // Index points at the first TLI member with this merged name, which supplies the
                // MemberId used as the DispId.
                TLI.MemberInfo originalMemberInfo = members[comMemberInfo.Index];
                switch (comMemberInfo.Type)
                {
                    case COMMemberType.COMMethod:
                        if (!firstMethod) literalMembers += "\n";
                        firstMethod = false;

                        literalMembers += "\n\t\t[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(0x";
                        literalMembers += originalMemberInfo.MemberId.ToString("X4");
                        literalMembers += ")]";
                        literalMembers += "\n\t\tvoid ";

                        literalMembers += comMemberInfo.Name;
                        if (comMemberInfo.Parameters.Count == 0)
                            literalMembers += "()";
                        else
                            literalMembers += comMemberInfo.GetLiteralParameters(true);
                        literalMembers += ";";
                        break;

                    case COMMemberType.COMEvent:
                        break;

                    case COMMemberType.COMProperty:
                        break;

                    case COMMemberType.COMConstant:
                        break;
                }
            }

            return literalMembers;
        }

        /// <summary>
        /// Two passes over the same dictionary: the first emits one static readonly object key per
        /// method (e.g. "ClickEvent"), so all keys precede the handler methods; the second emits a
        /// public void method per method implementing the dispatch interface. Each method builds
        /// the event arguments (plain EventArgs when parameterless, "&lt;Name&gt;EventArgs"
        /// otherwise), calls RaiseEvent with the key, Sender and those arguments, then copies ref
        /// parameters back.
        /// </summary>
        private string ProcessEventClassSinkMembers(TLI.Members members)
        {
            string literalMembers = "";

            IDictionary<string, COMMemberInfo> membersDictionary = this.GetMembersDictionary(members);
            foreach (COMMemberInfo comMemberInfo in membersDictionary.Values)
            {
                var type = members[comMemberInfo.Index];
                switch (comMemberInfo.Type)
                {
                    case COMMemberType.COMMethod:
                        literalMembers += "\n\t\tstatic readonly object ";
                        literalMembers += comMemberInfo.Name;
                        literalMembers += "Event = new object();";
                        break;
                }
            }

            foreach (COMMemberInfo comMemberInfo in membersDictionary.Values)
            {
                var type = members[comMemberInfo.Index];
                switch (comMemberInfo.Type)
                {
                    case COMMemberType.COMMethod:
                        literalMembers += "\n\n\t\tpublic void ";
                        literalMembers += comMemberInfo.Name;
                        literalMembers += comMemberInfo.Parameters.Count == 0 ? "()"
                                                                              : comMemberInfo.GetLiteralParameters(true);
                        literalMembers += "\n\t\t{";
                        literalMembers += "\n\t\t\t";
                        literalMembers += comMemberInfo.Parameters.Count == 0 ? "" : comMemberInfo.Name;
                        literalMembers += "EventArgs e = new ";
                        literalMembers += comMemberInfo.Parameters.Count == 0 ? "" : comMemberInfo.Name;
                        literalMembers += "EventArgs";
                        literalMembers += comMemberInfo.Parameters.Count == 0 ? "()"
                                                                              : comMemberInfo.GetLiteralParametersOnlyNames();
                        literalMembers += ";";
                        literalMembers += "\n\t\t\tRaiseEvent(";
                        literalMembers += comMemberInfo.Name;
                        literalMembers += "Event, Sender, e);";

                        // Runs after RaiseEvent so values a handler set on the EventArgs
                        // properties flow back through ref parameters, e.g. "Cancel = e.Cancel;".
                        foreach (COMMemberInfoParameter param in comMemberInfo.Parameters)
                        {
                            if (!param.IsRef) continue;
                            literalMembers += "\n\t\t\t";
                            literalMembers += param.Name;
                            literalMembers += " = e.";
                            literalMembers += param.Name;
                            literalMembers += ";";
                        }

                        literalMembers += "\n\t\t}";
                        break;
                }
            }
            return literalMembers;
        }

        /// <summary>
        /// For each merged member with parameters, emits a "&lt;Name&gt;EventArgs : EventArgs"
        /// class with a "_&lt;param&gt;" field per parameter, a constructor assigning them, a
        /// read/write property per parameter, and a "&lt;Name&gt;EventHandler" delegate.
        /// Parameterless members get nothing and rely on plain EventHandler.
        /// </summary>
        private string ProcessEventArgsAndHandlers(TLI.Members members)
        {
            string literalMembers = "";

            IDictionary<string, COMMemberInfo> membersDictionary = this.GetMembersDictionary(members);
            foreach (COMMemberInfo comMemberInfo in membersDictionary.Values)
            {
                // Members without parameters are skipped, matching ProcessEventClassMembers and
                // the sink, which use plain EventHandler and EventArgs for them.
                if (comMemberInfo.Parameters.Count <= 0) continue;

                literalMembers += "\n\n\tpublic class ";
                literalMembers += comMemberInfo.Name;
                literalMembers += "EventArgs : EventArgs";
                literalMembers += "\n\t{";

                foreach (COMMemberInfoParameter param in comMemberInfo.Parameters)
                {
                    literalMembers += "\n\t\t";
                    literalMembers += param.Type;
                    literalMembers += " _";
                    literalMembers += param.Name;
                    literalMembers += ";";
                }

                literalMembers += "\n\n\t\tpublic ";
                literalMembers += comMemberInfo.Name;
                literalMembers += "EventArgs";
                // Built without "ref", so the constructor takes its arguments by value, matching
                // the sink's "new <Name>EventArgs(a, b)" call.
                literalMembers += comMemberInfo.GetLiteralParameters(false);
                literalMembers += "\n\t\t{";
                foreach (COMMemberInfoParameter param in comMemberInfo.Parameters)
                {
                    literalMembers += "\n\t\t\t_";
                    literalMembers += param.Name;
                    literalMembers += " = ";
                    literalMembers += param.Name;
                    literalMembers += ";";
                }
                literalMembers += "\n\t\t}";

                foreach (COMMemberInfoParameter param in comMemberInfo.Parameters)
                {
                    // Properties need setters so handlers can change values that the sink copies
                    // back into ref parameters.
                    literalMembers += "\n\n\t\tpublic ";
                    literalMembers += param.Type;
                    literalMembers += " ";
                    literalMembers += param.Name;
                    literalMembers += "\n\t\t{";

                    literalMembers += "\n\t\t\tget { return _";
                    literalMembers += param.Name;
                    literalMembers += "; }";

                    literalMembers += "\n\t\t\tset { _";
                    literalMembers += param.Name;
                    literalMembers += " = value; }";

                    literalMembers += "\n\t\t}";
                }
                literalMembers += "\n\t}";

                literalMembers += "\n\n\tpublic delegate void ";
                literalMembers += comMemberInfo.Name;
                literalMembers += "EventHandler(object sender, ";
                literalMembers += comMemberInfo.Name;
                literalMembers += "EventArgs e);";
            }
            return literalMembers;
        }

        /// <summary>
        /// Walks members 1 through Count, skipping any member with a nonzero AttributeMask, and
        /// keys them by name after GetCOMMemberName. The first member with a name fixes index,
        /// kind, parameters and return value; later ones only switch on the get/set flags. Example:
        /// property Caption with get at index 3 and put at 4 gives one entry with Index 3, both
        /// flags set, and parameters and return type taken from the get.
        /// </summary>
        private IDictionary<string, COMMemberInfo> GetMembersDictionary(TLI.Members members)
        {
            IDictionary<string, COMMemberInfo> membersDictionary = new Dictionary<string, COMMemberInfo>();

            for (Int16 memberIndex = 1; memberIndex <= members.Count; memberIndex++)
            {
                TLI.MemberInfo memberInfo = members[memberIndex];
                // Any attribute flag at all excludes the member from every generated listing that
                // uses this dictionary.
                if (memberInfo.AttributeMask != 0) continue;

                string memberName = GetCOMMemberName(memberInfo.Name);
                COMMemberType memberType = GetCOMMemberType(memberInfo);
                bool memberPropertyGet = IsPropertyGet(memberInfo);
                bool memberPropertySet = IsPropertySet(memberInfo);
                IList<COMMemberInfoParameter> memberParameters = this.GetMemberParameters(memberInfo);
                COMMemberInfoParameter memberReturningValue = this.GetMemberReturningValue(memberInfo);

                COMMemberInfo comMemberInfo = null;
                if (!membersDictionary.ContainsKey(memberName))
                {
                    comMemberInfo = new COMMemberInfo(memberIndex, memberName, memberType, memberParameters, memberReturningValue);
                    if (memberPropertyGet) comMemberInfo.HasPropertyGet = true;
                    if (memberPropertySet) comMemberInfo.HasPropertySet = true;

                    membersDictionary.Add(new KeyValuePair<string, COMMemberInfo>(memberName, comMemberInfo));
                }
                else
                {
                    // TryGetValue succeeds here because ContainsKey was checked just above.
                    membersDictionary.TryGetValue(memberName, out comMemberInfo);
                    if (memberPropertyGet) comMemberInfo.HasPropertyGet = true;
                    if (memberPropertySet) comMemberInfo.HasPropertySet = true;
                }
            }
            return membersDictionary;
        }

        /// <summary>
        /// Maps get, put and putref to one property kind so they merge under one name; anything
        /// outside the five listed invoke kinds becomes COMConstant.
        /// </summary>
        private COMMemberType GetCOMMemberType(TLI.MemberInfo memberInfo)
        {
            switch (memberInfo.InvokeKind)
            {
                case InvokeKinds.INVOKE_EVENTFUNC:
                    return COMMemberType.COMEvent;

                case InvokeKinds.INVOKE_FUNC:
                    return COMMemberType.COMMethod;

                case InvokeKinds.INVOKE_PROPERTYGET:
                    return COMMemberType.COMProperty;

                case InvokeKinds.INVOKE_PROPERTYPUT:
                    return COMMemberType.COMProperty;

                case InvokeKinds.INVOKE_PROPERTYPUTREF:
                    return COMMemberType.COMProperty;
            }
            return COMMemberType.COMConstant;
        }

        private bool IsPropertyGet(TLI.MemberInfo memberInfo)
        {
            return (memberInfo.InvokeKind == InvokeKinds.INVOKE_PROPERTYGET);
        }

        /// <summary>
        /// Put and putref both count as a setter, so either one adds "set;" to the merged property.
        /// </summary>
        private bool IsPropertySet(TLI.MemberInfo memberInfo)
        {
            return ((memberInfo.InvokeKind == InvokeKinds.INVOKE_PROPERTYPUT) ||
                    (memberInfo.InvokeKind == InvokeKinds.INVOKE_PROPERTYPUTREF));
        }

        /// <summary>
        /// Names starting with "_B_var_" lose that prefix, and names starting with "_B_str_" lose
        /// it and gain a trailing "$"; e.g. "_B_str_Left" gives "Left$" and "_B_var_Mid" gives
        /// "Mid". Names shorter than seven characters are compared whole, so they never match and
        /// are returned unchanged.
        /// </summary>
        private string GetCOMMemberName(string memberInfoName)
        {
            string memberName = memberInfoName;
            if (!memberName.StartsWith("_"))
                return memberName;

            string prefix = memberName.Length >= 7 ? memberName.Substring(0, 7) : memberName;
            if (prefix.Equals("_B_var_"))
                memberName = memberName.Substring(7);
            else if (prefix.Equals("_B_str_"))
                memberName = memberName.Substring(7) + "$";

            return memberName;
        }

        /// <summary>
        /// Returns an empty list when TLI reports no parameter collection, so callers can read
        /// Count without a null check; positions are 1-based like TLI's.
        /// </summary>
        private IList<COMMemberInfoParameter> GetMemberParameters(TLI.MemberInfo memberInfo)
        {
            IList<COMMemberInfoParameter> memberParameters = new List<COMMemberInfoParameter>();

            if (memberInfo.Parameters == null) return memberParameters;
            for (Int16 memberParameterIndex = 1; memberParameterIndex <= memberInfo.Parameters.Count; memberParameterIndex++)
            {
                TLI.ParameterInfo memberParameter = memberInfo.Parameters[memberParameterIndex];
                memberParameters.Add(this.GetMemberParameter(memberParameterIndex, memberParameter));
            }
            return memberParameters;
        }

        /// <summary>
        /// When VarType is VT_EMPTY the parameter uses a named type, taken from its TypeInfo with
        /// one leading underscore removed ("_Widget" gives "Widget"); otherwise GetTranslatedType
        /// maps the variant type. The parameter is by-reference when the pointer level is above
        /// zero.
        /// </summary>
        private COMMemberInfoParameter GetMemberParameter(short index, TLI.ParameterInfo parameterInfo)
        {
            string name = parameterInfo.Name;
            string type = "";

            if (parameterInfo.VarTypeInfo.VarType == TliVarType.VT_EMPTY)
            {
                type = parameterInfo.VarTypeInfo.TypeInfo.Name;
                if (type.StartsWith("_")) type = type.Substring(1);
            }
            else
            {
                type = this.GetTranslatedType(parameterInfo.VarTypeInfo.VarType);
            }
            bool isRef = parameterInfo.VarTypeInfo.PointerLevel > 0;

            string defaultValue = "";
            if (parameterInfo.Default)
            {
                object oDefaultValue = null;
                try
                {
                    // Reading DefaultValue may throw; the exception is ignored and the parameter
                    // is then written without a default.
                    oDefaultValue = parameterInfo.DefaultValue;
                }
                catch { }
                if (oDefaultValue != null)
                {
                    defaultValue = oDefaultValue.ToString();
                    // String defaults are written as quoted C# literals. Other defaults are written
                    // into the source exactly as ToString gives it. Because of that, booleans are
                    // lowercased into C# literals, and an empty value becomes "" so the emitted
                    // code stays valid.
                    if (oDefaultValue is string)
                        defaultValue = "\"" + defaultValue.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"";
                    else if (defaultValue.Equals("True") || defaultValue.Equals("False"))
                        defaultValue = defaultValue.ToLower();
                    if (defaultValue.Equals(""))
                        defaultValue = "\"\"";
                }
            }

            return new COMMemberInfoParameter(index, name, type, isRef, defaultValue);
        }

        /// <summary>
        /// VT_EMPTY returns use the named type: a leading underscore is removed and, for
        /// Collection, Recordset or Connection in any case, an "I" is prefixed, e.g. "_Recordset"
        /// gives "IRecordset" and "_Widget" gives "Widget". Names without the underscore are kept
        /// as they are. VT_VOID gives "void"; other types go through GetTranslatedType.
        /// </summary>
        private COMMemberInfoParameter GetMemberReturningValue(TLI.MemberInfo memberInfo)
        {
            string type = "";

            if (memberInfo.ReturnType.VarType == TliVarType.VT_EMPTY)
            {
                type = memberInfo.ReturnType.TypeInfo.Name;
                if (type.StartsWith("_"))
                {
                    type = type.Substring(1);
                    if (IsNetInterface(type))
                        type = string.Format("I{0}", type);
                }
            }
            else
            {
                if (memberInfo.ReturnType.VarType == TliVarType.VT_VOID)
                    type = "void";
                else
                    type = GetTranslatedType(memberInfo.ReturnType.VarType);
            }

            return new COMMemberInfoParameter(0, "", type, false, "");
        }

        /// <summary>
        /// Case-insensitive match against exactly three names; null or empty input gives false.
        /// </summary>
        private bool IsNetInterface(string type)
        {
            if (string.IsNullOrEmpty(type)) return false;

            return (string.Equals(type, "Collection", StringComparison.InvariantCultureIgnoreCase) ||
                    string.Equals(type, "Recordset", StringComparison.InvariantCultureIgnoreCase) ||
                    string.Equals(type, "Connection", StringComparison.InvariantCultureIgnoreCase));
        }

        /// <summary>
        /// Switches on the low 8 bits, so flag bits such as VT_BYREF do not change the mapping,
        /// then appends "[]" when the VT_ARRAY flag is set; e.g. VT_ARRAY combined with VT_BSTR
        /// gives "string[]". Unsigned types map to their signed counterparts of the listed C#
        /// types, and any type not listed gives "???".
        /// </summary>
        private string GetTranslatedType(TliVarType type)
        {
            string translatedType = "";

            switch ((int)type & 0x00ff)
            {
                case (int)TliVarType.VT_BOOL:
                    translatedType = "bool";
                    break;

                case (int)TliVarType.VT_BSTR:
                case (int)TliVarType.VT_LPSTR:
                case (int)TliVarType.VT_LPWSTR:
                    translatedType = "string";
                    break;

                case (int)TliVarType.VT_DATE:
                    translatedType = "DateTime";
                    break;

                case (int)TliVarType.VT_CY:
                case (int)TliVarType.VT_DECIMAL:
                    translatedType = "Decimal";
                    break;

                case (int)TliVarType.VT_I4:
                case (int)TliVarType.VT_INT:
                case (int)TliVarType.VT_HRESULT:
                case (int)TliVarType.VT_UI4:
                case (int)TliVarType.VT_UINT:
                    translatedType = "int";
                    break;

                case (int)TliVarType.VT_I2:
                case (int)TliVarType.VT_UI2:
                case (int)TliVarType.VT_I1:
                    translatedType = "short";
                    break;

                case (int)TliVarType.VT_I8:
                case (int)TliVarType.VT_UI8:
                    translatedType = "long";
                    break;

                case (int)TliVarType.VT_CLSID:
                    translatedType = "System.Guid";
                    break;

                case (int)TliVarType.VT_VECTOR:
                    translatedType = "???";
                    break;

                case (int)TliVarType.VT_R4:
                    translatedType = "float";
                    break;

                case (int)TliVarType.VT_R8:
                    translatedType = "double";
                    break;

                case (int)TliVarType.VT_DISPATCH:
                case (int)TliVarType.VT_UNKNOWN:
                case (int)TliVarType.VT_VARIANT:
                case (int)TliVarType.VT_SAFEARRAY:
                    translatedType = "object";
                    break;

                case (int)TliVarType.VT_UI1:
                    translatedType = "byte";
                    break;

                default:
                    translatedType = "???";
                    break;
            }

            // Tested on the full value, not the masked one, because VT_ARRAY lies above the low
            // byte the switch used.
            if ((type & TliVarType.VT_ARRAY) == TliVarType.VT_ARRAY)
                translatedType += "[]";

            return translatedType;
        }
        #endregion

        #endregion
    }
}
