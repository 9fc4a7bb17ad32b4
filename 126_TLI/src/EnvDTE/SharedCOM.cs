using global::System;
using global::System.Runtime.CompilerServices;
using global::System.Runtime.InteropServices;
using global::System.Collections;
using global::System.Reflection;

namespace EnvDTE
{
    /// <summary>
    /// These EnvDTE interfaces are ComImport with TypeIdentifier, so they match the IDE's own
    /// interop types by Guid. Changing a Guid breaks the cast from the automation object.
    /// </summary>
    [Guid("866311E6-C887-4143-9833-645F5B93F6F1")]
    [DefaultMember("Name")]
    [ComImport]
    [TypeIdentifier]
    public interface Project
    {
        //
        // Summary:
        //     Gets or sets the name of the object.
        //
        // Returns:
        //     The name of the object.
        [DispId(0)]
        string Name
        {
            // Every accessor is InternalCall because the runtime supplies the COM call; these
            // members have no managed body.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        //
        // Summary:
        //     Gets the full path and name of the project file.
        //
        // Returns:
        //     A string representing the full path and the name of the project file.
        [DispId(109)]
        string FileName
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(109)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        //
        // Summary:
        //     Gets all items contained within the object's ProjectItems collection object.
        //
        // Returns:
        //     A ProjectItems collection object.
        [DispId(202)]
        ProjectItems ProjectItems
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(202)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        //
        // Summary:
        //     Gets the object's Properties collection.
        //
        // Returns:
        //     Gets the object's Properties collection.
        [DispId(203)]
        Properties Properties
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(203)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        //
        // Summary:
        //     Gets the project.
        //
        // Returns:
        //     The project.
        [DispId(205)]
        object Object
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(205)]
            [return: MarshalAs(UnmanagedType.IDispatch)]
            get;
        }

        //
        // Summary:
        //     Saves the solution or project's information to the specified file.
        //
        // Parameters:
        //   FileName:
        //     File location to which the file is saved.
        [DispId(215)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Save([MarshalAs(UnmanagedType.BStr)] string FileName = "");
    }

    /// <summary>
    /// DefaultMember names the property that late-bound callers reach without naming a member; it
    /// matches DispId 0.
    /// </summary>
    [Guid("0B48100A-473E-433C-AB8F-66B9739AB620")]
    [DefaultMember("Name")]
    [ComImport]
    [TypeIdentifier]
    public interface ProjectItem
    {
        //
        // Summary:
        //     Name of the object.
        //
        // Returns:
        //     The name of the object.
        [DispId(0)]
        string Name
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        //
        // Summary:
        //     Removes a project item.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(122)]
        void Delete();
    }

    /// <summary>
    /// ProjectItems is also IEnumerable, so foreach walks the items without indexing from 1.
    /// </summary>
    [Guid("8E2F1269-185E-43C7-8899-950AD2769CCF")]
    [DefaultMember("Item")]
    [ComImport]
    [TypeIdentifier]
    public interface ProjectItems : IEnumerable
    {
        //
        // Summary:
        //     Returns a single ProjectItem object with the given index from an collection.
        //
        // Parameters:
        //   index:
        //     An index value of a ProjectItem in the collection; the first object is 1.
        //
        // Returns:
        //     A ProjectItem object.
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ProjectItem Item([In][MarshalAs(UnmanagedType.Struct)] object index);

        //
        // Summary:
        //     Creates a new project item from an existing file and adds it to the project.
        //
        // Parameters:
        //   FileName:
        //     A string value that contains the full path and file name of the file for the project
        //     item to reference.
        //
        // Returns:
        //     A ProjectItem object that represents the new project item.
        [DispId(202)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ProjectItem AddFromFile([In][MarshalAs(UnmanagedType.BStr)] string FileName);
    }

    [Guid("E3EC0ADD-31B3-461F-8303-8A5E6931257A")]
    [DefaultMember("Item")]
    [ComImport]
    [TypeIdentifier]
    public interface Projects : IEnumerable
    {
        //
        // Summary:
        //     Gets a sub-project of the object.
        //
        // Parameters:
        //   index:
        //     The index of the project to retrieve.
        //
        // Returns:
        //     A Project object.
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Project Item([In][MarshalAs(UnmanagedType.Struct)] object index);
    }

    [Guid("4CC8CCF5-A926-4646-B17F-B4940CAED472")]
    [DefaultMember("Item")]
    [ComImport]
    [TypeIdentifier]
    public interface Properties : IEnumerable
    {
        //
        // Summary:
        //     Retrieves a single Property object with the given index value from a collection.
        //
        // Parameters:
        //   index:
        //     The index or name of the property to retrieve.
        //
        // Returns:
        //     A Property object.
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Property Item([In][MarshalAs(UnmanagedType.Struct)] object index);
    }

    [Guid("7B988E06-2581-485E-9322-04881E0600D0")]
    [DefaultMember("Value")]
    [ComImport]
    [TypeIdentifier]
    public interface Property
    {
        //
        // Summary:
        //     Gets or sets the value of the Property object.
        //
        // Returns:
        //     The value of a Property object. Not all properties may be retrieved or set.
        [DispId(0)]
        object Value
        {
            // Value comes back as a VARIANT and unboxes to whatever COM type the property holds,
            // so callers must cast or check the type.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }

    }

    /// <summary>
    /// Only Visible and Caption are declared; other members of the IDE's Window are not reachable
    /// through this type.
    /// </summary>
    [Guid("0BEAB46B-4C07-4F94-A8D7-1626020E4E53")]
    [DefaultMember("Caption")]
    [ComImport]
    [TypeIdentifier]
    public interface Window
    {
        //
        // Summary:
        //     Determines if the item in the Windows collection is visible.
        //
        // Returns:
        //     true if the window is visible, false otherwise.
        [DispId(106)]
        bool Visible
        {
            // Visible has no MarshalAs, so the default interop marshaling for bool applies to both
            // directions.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(106)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(106)]
            [param: In]
            set;
        }

        //
        // Summary:
        //     Returns the display caption for the window.
        //
        // Returns:
        //     The display caption for the window.
        [DispId(0)]
        string Caption
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
    }
}

namespace EnvDTE
{
    /// <summary>
    /// _DTE declares only the members reached through it here; DTE2 below extends it.
    /// </summary>
    [Guid("04A72314-32E9-48E2-9B87-A63603454F3E")]
    [DefaultMember("Name")]
    [ComImport]
    [TypeIdentifier]
    public interface _DTE
    {
        //
        // Summary:
        //     The name of the integrated development environment (IDE) in which the add-in is running.
        //
        // Returns:
        //     A string representing the name of the current IDE.
        [DispId(0)]
        string Name
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        //
        // Summary:
        //     Returns the object representing the main Visual Studio window. Using the Window
        //     object, the user can inspect properties of the window (height, width, etc.) and
        //     manipulate the window if desired.
        //
        // Returns:
        //     A Window object.
        [DispId(204)]
        Window MainWindow
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(204)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
    }

    /// <summary>
    /// _Solution is the base of the Solution2, Solution3, Solution4 chain declared below.
    /// </summary>
    [DefaultMember("Item")]
    [Guid("26F6CC4B-7A48-4E4D-8AF5-9E960232E05F")]
    [ComImport]
    [TypeIdentifier]
    public interface _Solution : IEnumerable
    {
        //
        // Summary:
        //     Returns a specified Project or sub-project object.
        //
        // Parameters:
        //   index:
        //     Bound variable that specifies the project to retrieve.
        //
        // Returns:
        //     A specified Project or sub-project.
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Project Item([In][MarshalAs(UnmanagedType.Struct)] object index);
    }
}

namespace EnvDTE100
{
    /// <summary>
    /// Solution4 inherits Solution3, Solution2 and _Solution, so an object cast to it also answers
    /// those interfaces.
    /// </summary>
    [DefaultMember("Item")]
    [Guid("CDA7305C-78B6-4D9D-90AD-93EBE71F9341")]
    [ComImport]
    [TypeIdentifier]
    public interface Solution4 : global::EnvDTE90.Solution3
    {
        /// <summary>
        /// Item is redeclared with new in each derived solution interface so a call through the
        /// derived type binds to its own DispId 0 member instead of the inherited one.
        /// </summary>
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        new global::EnvDTE.Project Item([In][MarshalAs(UnmanagedType.Struct)] object index);

        //
        // Summary:
        //     Gets the host object representing the Visual Studio IDE.
        //
        // Returns:
        //     The host object representing the Visual Studio IDE.
        [DispId(10)]
        global::EnvDTE.DTE DTE
        {
            // The DTE returned here is the host IDE object.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(10)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        //
        // Summary:
        //     Indicates the full name of the solution object.
        //
        // Returns:
        //     The full name of the solution object.
        [DispId(13)]
        string FileName
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(13)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        //
        // Summary:
        //     Saves the solution to the specified file name.
        //
        // Parameters:
        //   FileName:
        //     The full path and file name of the solution file to save.
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SaveAs([In][MarshalAs(UnmanagedType.BStr)] string FileName);

        //
        // Summary:
        //     Creates a new project from an existing project template.
        //
        // Parameters:
        //   FileName:
        //     The full path and file name of the project template file.
        //
        //   Destination:
        //     The path to the location of the project.
        //
        //   ProjectName:
        //     The name of the project to be created.
        //
        //   Exclusive:
        //     true if the AddFromTemplate should not return until the project is done.
        //
        // Returns:
        //     The newly created project.
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        global::EnvDTE.Project AddFromTemplate([In][MarshalAs(UnmanagedType.BStr)] string FileName, [In][MarshalAs(UnmanagedType.BStr)] string Destination, [In][MarshalAs(UnmanagedType.BStr)] string ProjectName, [In] bool Exclusive = false);

        //
        // Summary:
        //     Creates a new, empty solution.
        //
        // Parameters:
        //   Destination:
        //     The directory in which the solution is created.
        //
        //   Name:
        //     The name of the solution to be created.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(40)]
        void Create([MarshalAs(UnmanagedType.BStr)] string Destination, [MarshalAs(UnmanagedType.BStr)] string Name);

        //
        // Summary:
        //     Gets a collection containing the top-level projects contained in the solution.
        //
        // Returns:
        //     Projects object collection.
        [DispId(41)]
        global::EnvDTE.Projects Projects
        {
            // Projects lists only top-level projects; projects nested below them are not in this
            // collection.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(41)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        //
        // Summary:
        //     Retrieves a project template for a language.
        //
        // Parameters:
        //   TemplateName:
        //     The name of the project template.
        //
        //   Language:
        //     The programming language to retrieve the project template for.
        //
        // Returns:
        //     The project template name.
        [DispId(103)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetProjectTemplate([MarshalAs(UnmanagedType.BStr)] string TemplateName, [MarshalAs(UnmanagedType.BStr)] string Language);
    }
}

namespace EnvDTE80
{
    [DefaultMember("Name")]
    [Guid("2EE1E9FA-0AFE-4348-A89F-ED9CB45C99CF")]
    [ComImport]
    [TypeIdentifier]
    public interface DTE2 : global::EnvDTE._DTE
    {
        /// <summary>
        /// Name is redeclared with new so the DTE2 type binds to its own DispId 0 getter.
        /// </summary>
        [DispId(0)]
        new string Name
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        //
        // Summary:
        //     Gets the solution currently open in the environment.
        //
        // Returns:
        //     A Solution object.
        [DispId(209)]
        global::EnvDTE.Solution Solution
        {
            // Solution is typed as EnvDTE.Solution; to reach Solution4 members the result has to
            // be cast.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(209)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
    }

    [DefaultMember("Item")]
    [Guid("FA238614-FBB1-4314-A7F7-49AE8BB6C6BA")]
    [ComImport]
    [TypeIdentifier]
    public interface Solution2 : global::EnvDTE._Solution
    {
        /// <summary>
        /// Same pattern as Solution4: the redeclared Item keeps DispId 0 on this interface.
        /// </summary>
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        new global::EnvDTE.Project Item([In][MarshalAs(UnmanagedType.Struct)] object index);
    }
}

namespace EnvDTE90
{
    [DefaultMember("Item")]
    [Guid("DF23915F-FDA3-4DD5-9CAA-2E1372C2BB16")]
    [ComImport]
    [TypeIdentifier]
    public interface Solution3 : global::EnvDTE80.Solution2
    {
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        new global::EnvDTE.Project Item([In][MarshalAs(UnmanagedType.Struct)] object index);
    }
}

namespace TLI
{
    /// <summary>
    /// The TLI interfaces read type library contents and are matched by Guid, like the EnvDTE ones.
    /// </summary>
    [DefaultMember("Name")]
    [Guid("8B217741-717D-11CE-AB5B-D41203C10000")]
    [ComImport]
    [TypeIdentifier]
    public interface InterfaceInfo
    {
        //
        // Summary:
        //     The name associated with this item.
        //
        // Returns:
        //     The name of the item.
        [DispId(0)]
        string Name
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        //
        // Summary:
        //     Retrieves the globally-unique identifier (GUID) for an item. Read-only.
        //
        // Returns:
        //     The GUID for the item.
        [DispId(1610743811)]
        string GUID
        {
            // GUID is returned as a string, so callers parse it if they need a Guid value.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743811)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        //
        // Summary:
        //     Gets the members of an object.
        //
        // Returns:
        //     The members object.
        [DispId(1610743822)]
        Members Members
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743822)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
    }

    /// <summary>
    /// Interfaces derives from _BaseTypeInfos. Count and the indexer are both short, so positions
    /// range up to 32767.
    /// </summary>
    [Guid("8B217742-717D-11CE-AB5B-D41203C10000")]
    [ComImport]
    [TypeIdentifier]
    public interface Interfaces : _BaseTypeInfos
    {
        //
        // Summary:
        //     The number of items in the collection.
        //
        // Returns:
        //     The number of items in an object.
        [DispId(1610743811)]
        short Count
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743811)]
            get;
        }

        //
        // Summary:
        //     Gets the interface at the given index.
        //
        // Parameters:
        //   Index:
        //     Specifies the index.
        //
        // Returns:
        //     The InterfaceInfo at the given index.
        [DispId(0)]
        InterfaceInfo this[[In] short Index]
        {
            // Index is a short; a larger value cannot be passed without a cast that changes it.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
    }

    /// <summary>
    /// TypeIdentifier carries the scope and name, so this embedded enum matches the TLI.InvokeKinds
    /// enum of the type library.
    /// </summary>
    [TypeIdentifier("8b217740-717d-11ce-ab5b-d41203c10000", "TLI.InvokeKinds")]
    public enum InvokeKinds
    {
        /// <summary>
        /// The values are distinct bits, so they can be combined; for example INVOKE_PROPERTYGET
        /// plus INVOKE_PROPERTYPUT gives 6. Tests should therefore mask bits, not compare for
        /// equality.
        /// </summary>
        INVOKE_UNKNOWN = 0,
        INVOKE_FUNC = 1,
        INVOKE_PROPERTYGET = 2,
        INVOKE_PROPERTYPUT = 4,
        INVOKE_PROPERTYPUTREF = 8,
        INVOKE_EVENTFUNC = 16,
        /// <summary>
        /// INVOKE_CONST marks a constant member, whose value is read through MemberInfo.Value.
        /// </summary>
        INVOKE_CONST = 32,
    }

    [DefaultMember("Name")]
    [Guid("8B217747-717D-11CE-AB5B-D41203C10000")]
    [ComImport]
    [TypeIdentifier]
    public interface MemberInfo
    {
        //
        // Summary:
        //     The name associated with this item.
        //
        // Returns:
        //     The name of the item.
        [DispId(0)]
        string Name
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        //
        // Summary:
        //     Gets the parameters for an object.
        //
        // Returns:
        //     Returns the parameters for an object.
        [DispId(1610743814)]
        Parameters Parameters
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743814)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        //
        // Summary:
        //     Gets the return type of a method.
        //
        // Returns:
        //     The VarTypeInfo of the item.
        [DispId(1610743815)]
        VarTypeInfo ReturnType
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743815)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        //
        // Summary:
        //     Gets the attributes for an item.
        //
        // Returns:
        //     A short representing the attributes.
        [DispId(1610743816)]
        short AttributeMask
        {
            // AttributeMask is a short bit mask; test individual bits rather than comparing the
            // whole value.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743816)]
            get;
        }

        //
        // Summary:
        //     Gets the value of an object.
        //
        // Returns:
        //     Returns the value of the object.
        [DispId(1610743819)]
        object Value
        {
            // Value comes back as a VARIANT, so its runtime type follows the member's declared
            // type.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743819)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
        }

        //
        // Summary:
        //     Retrieves the member ID.
        //
        // Returns:
        //     An integer referring to the member ID.
        [DispId(1610743820)]
        int MemberId
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743820)]
            get;
        }

        //
        // Summary:
        //     Gets the invoke kind of the item.
        //
        // Returns:
        //     The invoke kind of the item.
        [DispId(1610743822)]
        InvokeKinds InvokeKind
        {
            // InvokeKind may hold several InvokeKinds bits at once.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743822)]
            get;
        }
    }

    /// <summary>
    /// Members is IEnumerable as well as indexed, so it can be walked with foreach or by Count and
    /// the short indexer.
    /// </summary>
    [Guid("8B217748-717D-11CE-AB5B-D41203C10000")]
    [ComImport]
    [TypeIdentifier]
    public interface Members : IEnumerable
    {
        //
        // Summary:
        //     Gets the item in an object by its index.
        //
        // Parameters:
        //   Index:
        //     Specifies the index.
        //
        // Returns:
        //     The object by its index.
        [DispId(0)]
        MemberInfo this[[In] short Index]
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        //
        // Summary:
        //     Gets the number of items in a collection.
        //
        // Returns:
        //     The number of items in the collection.
        [DispId(1610743812)]
        short Count
        {
            // Count is a short, matching the indexer's short Index.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743812)]
            get;
        }
    }

    [DefaultMember("Name")]
    [Guid("8B217749-717D-11CE-AB5B-D41203C10000")]
    [ComImport]
    [TypeIdentifier]
    public interface ParameterInfo
    {
        //
        // Summary:
        //     The name associated with this item.
        //
        // Returns:
        //     The name of the item.
        [DispId(0)]
        string Name
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        //
        // Summary:
        //     Retrieves a VarTypeInfo object.
        //
        // Returns:
        //     The VarTypeInfo of this item.
        [DispId(1610743813)]
        VarTypeInfo VarTypeInfo
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743813)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        //
        // Summary:
        //     Retrieves whether a parameter was optional.
        //
        // Returns:
        //     Returns true if the parameter is optional; otherwise returns false.
        [DispId(1610743814)]
        bool Default
        {
            // Default reports whether the parameter is optional; DefaultValue is only meaningful
            // when it is true.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743814)]
            get;
        }

        //
        // Summary:
        //     Returns the value of an optional parameter.
        //
        // Returns:
        //     The default value of the parameter.
        [DispId(1610743815)]
        object DefaultValue
        {
            // DefaultValue is a VARIANT, so its type depends on the parameter's declared type.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1610743815)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
        }
    }
}
