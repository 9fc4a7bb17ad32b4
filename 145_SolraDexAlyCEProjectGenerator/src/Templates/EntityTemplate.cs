namespace SolraDex.AlyCE.ProjectGenerator.Templates
{
    using System;
    using System.Linq;
    using System.Collections.Generic;
    using System.CodeDom.Compiler;
    using System.Data.Entity;
    using SolraDex.AlyCE.ProjectGenerator.Extension;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
    
    /// <summary>
    /// Class to produce the template output
    /// </summary>
    
    #line 1 "EntityTemplate.tt"
    [GeneratedCodeAttribute("Microsoft.VisualStudio.TextTemplating", "14.0.0.0")]
    public class EntityTemplate : CompilationUnitTemplate
{
#line hidden
    public EntityTemplate(CompilationUnit compilationUnit)
        : base(compilationUnit)
    {
    }

    /// <summary>
    /// Create the template output
    /// </summary>
    public override string TransformText()
    {
        base.TransformText();
        return this.GenerationEnvironment.ToString();
    }
    
    #line 15 "EntityTemplate.tt"

	internal void WriteField(UnexistentBackingField field)
	{
}
	
	internal void WriteProperty(ObjectParamInfoProperty prop)
	{
		if(!prop.IsForeignKey)
		{
			WriteBackingField(prop);
			WritePreGetMethod(prop);
			WritePresetMethod(prop);
			WritePostSetMethod(prop);
		
			NewLine();
			
			WriteAttributes(prop);			
			WritePropertyBody((EntityProperty)prop);
		}
}

	internal void WriteProperty(EntityProperty prop)
	{
		if(!prop.IsForeignKey)
		{
			WriteBackingField(prop);
			WritePreGetMethod(prop);
			WritePresetMethod(prop);
			WritePostSetMethod(prop);
			WriteSetDependentSuggestion(prop);
			WriteSetDependentAdjustment(prop);
			
			NewLine();
			
			WriteAttributes(prop);			
			WritePropertyBody(prop);
		}
}

	private void WritePropertyBody(EntityProperty prop)
	{
		WritePropertyHeader(prop, true);
#line default
#line hidden
        this.Write("{\r\n\t");
#line 50 "EntityTemplate.tt"
 WritePropertyGetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{ \r\n\t\t");
#line 52 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreGetMethodName));
#line default
#line hidden
        this.Write("(ref ");
#line 52 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write("); \r\n\t\treturn ");
#line 53 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write("; \r\n\t}\r\n\t");
#line 55 "EntityTemplate.tt"
 WritePropertySetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{\r\n\t\tif (!Object.Equals(value, ");
#line 57 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write("))\r\n\t\t{\r\n");
#line 59 "EntityTemplate.tt"
  PushIndent("\t\t\t"); 
 WriteLineIf(!prop.IsNotificationDisabled, "OnPropertyChanging(\"" + prop.Name + "\");"); 
 PopIndent(); 
#line default
#line hidden
        this.Write("\t\t\t");
#line 60 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreSetMethodName));
#line default
#line hidden
        this.Write("(ref value);\r\n\t\t\t");
#line 61 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = value;\r\n\t\t\t");
#line 62 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PostSetMethodName));
#line default
#line hidden
        this.Write("(value);\r\n");
#line 63 "EntityTemplate.tt"
  PushIndent("\t\t\t"); 
 WriteLineIf(!prop.IsNotificationDisabled, "OnPropertyChanged(\"" + prop.Name + "\");"); 
 PopIndent(); 
#line default
#line hidden
        this.Write("\t\t}\r\n\t}\r\n}\r\n");
#line 66 "EntityTemplate.tt"
}

	internal void WriteProperty(ForeignKeyProperty prop)
	{
		if(!prop.IsForeignKey)
		{
			WriteBackingField(prop);
			WritePreGetMethod(prop);
			WritePresetMethod(prop);
			WritePostSetMethod(prop);
			WriteSetDependentSuggestion(prop);
			WriteSetDependentAdjustment(prop);
			
			NewLine();
			
			WriteAttributes(prop);			
			WritePropertyBody(prop);
		}
}

	private void WritePropertyBody(ForeignKeyProperty prop)
	{
		WritePropertyHeader(prop, true);
#line default
#line hidden
        this.Write("{\r\n\t");
#line 82 "EntityTemplate.tt"
 WritePropertyGetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{\r\n\t\tif (");
#line 84 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentNavigationPropertyName));
#line default
#line hidden
        this.Write(" != null)\r\n\t\t{\r\n\t\t\t// This to avoid changing parent PK\r\n");
#line 86 "EntityTemplate.tt"
switch (prop.TypeMismatch)
			{
				case TypeMismatch.None: 
#line default
#line hidden
        this.Write("\t\t\tvar tmp = (");
#line 88 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(")");
#line 88 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentNavigationPropertyName));
#line default
#line hidden
        this.Write(".GetPropertyValue(\"");
#line 88 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentPropertyName));
#line default
#line hidden
        this.Write("\");\r\n\t\t\t");
#line 89 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreGetMethodName));
#line default
#line hidden
        this.Write("(ref tmp); \r\n\t\t\treturn  (");
#line 90 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(")");
#line 90 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentNavigationPropertyName));
#line default
#line hidden
        this.Write(".GetPropertyValue(\"");
#line 90 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentPropertyName));
#line default
#line hidden
        this.Write("\");\r\n");
#line 91 "EntityTemplate.tt"
 break;
		case TypeMismatch.ParentNullable:
#line default
#line hidden
        this.Write("\t\t\tvar tmp = ((");
#line 92 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write("?)");
#line 92 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentNavigationPropertyName));
#line default
#line hidden
        this.Write(".GetPropertyValue(\"");
#line 92 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentPropertyName));
#line default
#line hidden
        this.Write("\")).GetValueOrDefault();\r\n\t\t\t");
#line 93 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreGetMethodName));
#line default
#line hidden
        this.Write("(ref tmp); \r\n\t\t\treturn (");
#line 94 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(")");
#line 94 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentNavigationPropertyName));
#line default
#line hidden
        this.Write(".GetPropertyValue(\"");
#line 94 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentPropertyName));
#line default
#line hidden
        this.Write("\");\r\n");
#line 95 "EntityTemplate.tt"
 break;
		case TypeMismatch.ChildNullable:
#line default
#line hidden
        this.Write("\t\t\t");
#line 96 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(" tmp = (");
#line 96 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(")");
#line 96 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentNavigationPropertyName));
#line default
#line hidden
        this.Write(".");
#line 96 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentPropertyName));
#line default
#line hidden
        this.Write(";\r\n\t\t\t");
#line 97 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreGetMethodName));
#line default
#line hidden
        this.Write("(ref tmp); \r\n\t\t\treturn  (");
#line 98 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(")");
#line 98 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentNavigationPropertyName));
#line default
#line hidden
        this.Write(".GetPropertyValue(\"");
#line 98 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentPropertyName));
#line default
#line hidden
        this.Write("\");\r\n");
#line 99 "EntityTemplate.tt"
 break;
			}
#line default
#line hidden
        this.Write("\t\t\t\r\n\t\t}\r\n\t\telse\r\n\t\t{\r\n\t\t\t");
#line 103 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreGetMethodName));
#line default
#line hidden
        this.Write("(ref ");
#line 103 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write("); \r\n\t\t\treturn ");
#line 104 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write("; \r\n\t\t}\r\n\t}\r\n\t");
#line 106 "EntityTemplate.tt"
 WritePropertySetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{\r\n\t\tif (!Object.Equals(value, ");
#line 108 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(") && ");
#line 108 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ParentNavigationPropertyName));
#line default
#line hidden
        this.Write(" == null)\r\n\t\t{\r\n");
#line 110 "EntityTemplate.tt"
  PushIndent("\t\t\t"); 
 WriteLineIf(!prop.IsNotificationDisabled, "OnPropertyChanging(\"" + prop.Name + "\");"); 
 PopIndent(); 
#line default
#line hidden
        this.Write("\t\t\t");
#line 111 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreSetMethodName));
#line default
#line hidden
        this.Write("(ref value);\r\n\t\t\t");
#line 112 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = value;\r\n\t\t\t");
#line 113 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PostSetMethodName));
#line default
#line hidden
        this.Write("(value);\t\r\n");
#line 114 "EntityTemplate.tt"
  PushIndent("\t\t\t"); 
 WriteLineIf(prop.IsKey, "CurrentKey." + prop.Name + " = value;"); 
 WriteLineIf(!prop.IsNotificationDisabled, "OnPropertyChanged(\"" + prop.Name + "\");"); 
 PopIndent(); 
#line default
#line hidden
        this.Write("\t\t}\r\n\t\telse\r\n\t\t{\r\n\t\t\t");
#line 118 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = value;\r\n\t\t\t//TODO Uncomment?? throw new Exception(\"You should change parent Primary" +
                        " Key!\");\r\n\t\t}\r\n\t}\r\n}\r\n");
#line 120 "EntityTemplate.tt"
}

	internal void WriteProperty(ImplicitInterfaceProperty prop)
	{
		WriteAttributes(prop);
#line default
#line hidden
        this.Write("");
#line 125 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(" ");
#line 125 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.InterfaceType));
#line default
#line hidden
        this.Write(".");
#line 125 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write(" { ");
#line 125 "EntityTemplate.tt"
 WritePropertyGetHeader(prop, false); 
#line default
#line hidden
        this.Write("; ");
#line 125 "EntityTemplate.tt"
 WritePropertySetHeader(prop, false); 
#line default
#line hidden
        this.Write("; } ");
#line 125 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 125 "EntityTemplate.tt"

	}
	
	internal void WriteProperty(ParmeterInfoProperty prop)
	{
		WriteProperty((dynamic)prop.BackingProp);
		NewLine();
		WriteAttributes(prop);
		WritePropertyHeader(prop, true);
#line default
#line hidden
        this.Write("{\r\n\t");
#line 132 "EntityTemplate.tt"
 WritePropertyGetHeader(prop, false); 
#line default
#line hidden
        this.Write(" { return ((");
#line 132 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingPropInterface));
#line default
#line hidden
        this.Write(")this).");
#line 132 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingPropShortName));
#line default
#line hidden
        this.Write("; }  \r\n\t");
#line 133 "EntityTemplate.tt"
 WritePropertySetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{\r\n\t\t((");
#line 135 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingPropInterface));
#line default
#line hidden
        this.Write(")this).");
#line 135 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingPropShortName));
#line default
#line hidden
        this.Write(" = value;;\t\r\n\t}\r\n}\r\n");
#line 137 "EntityTemplate.tt"

	}
	
	protected virtual void WritePropertyName(PropertyBase prop, bool writeAccessModifier)
	{
		if(writeAccessModifier)
		{
#line default
#line hidden
        this.Write("");
#line 143 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.AccessModifier.ToCode()));
#line default
#line hidden
        this.Write(" ");
#line 143 "EntityTemplate.tt"
 WriteIf(prop.IsStatic, "static "); 
#line default
#line hidden
        this.Write("");
#line 143 "EntityTemplate.tt"
 WriteIf(prop.IsOverride, "override "); 
#line default
#line hidden
        this.Write("");
#line 143 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(" ");
#line 143 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write(" { ");
#line 143 "EntityTemplate.tt"
 if((int)prop.GetAccessModifier > (int)prop.AccessModifier) { this.Write(this.ToStringHelper.ToStringWithCulture(prop.GetAccessModifier.ToCode())); this.Write(" "); } 
#line default
#line hidden
        this.Write("get; ");
#line 143 "EntityTemplate.tt"
 if((int)prop.SetAccessModifier > (int)prop.AccessModifier) { this.Write(this.ToStringHelper.ToStringWithCulture(prop.SetAccessModifier.ToCode())); this.Write(" "); } 
#line default
#line hidden
        this.Write("set; }\r\n");
#line 144 "EntityTemplate.tt"
}
		else
		{
#line default
#line hidden
        this.Write("");
#line 147 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(" ");
#line 147 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write(" { ");
#line 147 "EntityTemplate.tt"
 if((int)prop.GetAccessModifier > (int)prop.AccessModifier) { this.Write(this.ToStringHelper.ToStringWithCulture(prop.GetAccessModifier.ToCode())); this.Write(" "); } 
#line default
#line hidden
        this.Write("get; ");
#line 147 "EntityTemplate.tt"
 if((int)prop.SetAccessModifier > (int)prop.AccessModifier) { this.Write(this.ToStringHelper.ToStringWithCulture(prop.SetAccessModifier.ToCode())); this.Write(" "); } 
#line default
#line hidden
        this.Write("set; }\r\n");
#line 148 "EntityTemplate.tt"
}
	}

	internal void WriteProperty(ExtensionNavigationProperty prop)
	{
		WriteProperty((dynamic)prop.CollectionNavigationProperty);
		NewLine();
		WriteExtensionPropertyCore(prop);
		NewLine();
		WriteExtension(prop);
}	

	private void WriteExtension(ExtensionNavigationProperty prop)
	{
#line default
#line hidden
        this.Write("partial void FinalizeExtensionRootCreation(");
#line 162 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(" value);\r\n\r\npublic ");
#line 164 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(" Extension\r\n{\r\n\tget\r\n\t{\r\n\t\tif (");
#line 167 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write(" == null)\r\n\t\t{\r\n\t\t\tvar value = new ");
#line 169 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write("();\r\n\t\t\tvalue.EntityType = Informations.EntityName;\r\n\t\t\t");
#line 170 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write(" = value;\r\n\t\t\tExtensionId = value.Id;\r\n\r\n\t\t\tFinalizeExtensionRootCreation(val" +
                        "ue);\r\n\t\t}\r\n\t\treturn ");
#line 174 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write(";\r\n\t}\r\n}\r\n");
#line 176 "EntityTemplate.tt"
}

   internal void WriteProperty(ExtensionProperty prop)
   {
		WriteField((dynamic)prop.BackingField);
		NewLine();
		WriteAttributes(prop);
		WritePropertyHeader(prop, true);
#line default
#line hidden
        this.Write("{\r\n");
#line 181 "EntityTemplate.tt"
  PushIndent("\t"); 
 WritePropertyGetHeader(prop, true); 
 PopIndent(); 
#line default
#line hidden
        this.Write("\t{\r\n\t\tif (");
#line 183 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" == null)\r\n\t\t{\r\n\t\t\t");
#line 185 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = new ");
#line 185 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Type));
#line default
#line hidden
        this.Write("();\r\n\t\t\tAddChildrenCollection(");
#line 186 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(");\r\n\t\t}\r\n\r\n\t\treturn ");
#line 189 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(";\r\n\t}\r\n\t");
#line 191 "EntityTemplate.tt"
  PushIndent("\t"); 
 WritePropertySetHeader(prop, true); 
 PopIndent(); 
#line default
#line hidden
        this.Write("\t{\r\n\t\t");
#line 194 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = value;\r\n\t}\r\n}\r\n");
#line 196 "EntityTemplate.tt"
}   

	private void WriteExtensionPropertyCore(ExtensionNavigationProperty prop)
	{
		WriteAttributes(prop);
		WritePropertyHeader(prop, true);
#line default
#line hidden
        this.Write("{\r\n\t");
#line 200 "EntityTemplate.tt"
 WritePropertyGetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{ \r\n\t\t");
#line 202 "EntityTemplate.tt"
 WriteObsoletePragma(prop.DisableObsolete, Pragma.Disable); 
#line default
#line hidden
        this.Write("\t\treturn ");
#line 203 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.CollectionNavigationProperty.Name));
#line default
#line hidden
        this.Write(".FirstOrDefault();\r\n\t\t");
#line 204 "EntityTemplate.tt"
 WriteObsoletePragma(prop.DisableObsolete, Pragma.Restore); 
#line default
#line hidden
        this.Write("\t}\r\n\t");
#line 206 "EntityTemplate.tt"
 WritePropertySetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{\r\n\t\t");
#line 208 "EntityTemplate.tt"
 WriteObsoletePragma(prop.DisableObsolete, Pragma.Disable); 
#line default
#line hidden
        this.Write("\t\tif (");
#line 209 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.CollectionNavigationProperty.Name));
#line default
#line hidden
        this.Write(".Count > 0 && !ReferenceEquals(");
#line 209 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.CollectionNavigationProperty.Name));
#line default
#line hidden
        this.Write("[0], value))\r\n\t\t{\r\n\t\t\t");
#line 211 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.CollectionNavigationProperty.Name));
#line default
#line hidden
        this.Write(".RemoveAt(0);\r\n\t\t\tif (value != null)\r\n\t\t\t{\r\n\t\t\t\t");
#line 213 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.CollectionNavigationProperty.Name));
#line default
#line hidden
        this.Write(".Add(value);\r\n\t\t\t}\r\n\t\t}\r\n\t\telse if (value != null)\r\n\t\t{\r\n\t\t\t");
#line 217 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.CollectionNavigationProperty.Name));
#line default
#line hidden
        this.Write(".Add(value);\r\n\t\t}\r\n");
#line 219 "EntityTemplate.tt"
  PushIndent("\t\t"); 
 var restore = prop.DisableObsolete;
prop.DisableObsolete = false;
WriteParentPropertySetting(prop);
prop.DisableObsolete = restore;
 WriteObsoletePragma(prop.DisableObsolete, Pragma.Restore); 
 PopIndent(); 
#line default
#line hidden
        this.Write("\t}\r\n}\r\n");
#line 226 "EntityTemplate.tt"
}
	
	internal void WriteProperty(InternalSingleNavigationProperty prop)
	{
		WriteProperty((dynamic)prop.RemovedProperty);
		NewLine();
		WriteField((dynamic)prop.BackingField);
		WritePresetMethod(prop);
		WritePostSetMethod(prop);
		WriteSetDependentSuggestion(prop);
		WriteSetDependentAdjustment(prop);
		NewLine();
		WriteAttributes(prop);
		WriteLine(string.Format("//{0} relation", prop.IsExternal ? "External" : "Internal"));
		WriteInternalSingleNavigationProperty(prop);
	}

	protected virtual void WriteInternalSingleNavigationProperty(InternalSingleNavigationProperty prop)
	{
		WritePropertyHeader(prop, true);
#line default
#line hidden
        this.Write("{\r\n\t");
#line 247 "EntityTemplate.tt"
 WritePropertyGetHeader(prop, false); 
#line default
#line hidden
        this.Write(" { return ");
#line 247 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write("; }\r\n\t");
#line 248 "EntityTemplate.tt"
 WritePropertySetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{\r\n\t\tif (!Object.Equals(value, ");
#line 250 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write("))\r\n\t\t{\r\n\t\t\tValidateInternalRelationCondition<");
#line 252 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(">(\"");
#line 252 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\", \"");
#line 252 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.RemovedProperty.Name));
#line default
#line hidden
        this.Write("\", value);\r\n\r\n\t\t\tOnPropertyChanging(\"");
#line 254 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\");\r\n\t\t\t");
#line 255 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreSetMethodName));
#line default
#line hidden
        this.Write("(ref value);\r\n\r\n\t\t\tif (value == null)\r\n            {\r\n                ");
#line 258 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.RemovedProperty.Name));
#line default
#line hidden
        this.Write(" = ");
#line 258 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(";\r\n            }\r\n\t\t\telse\r\n\t\t\t{\r\n\t\t\t\t((IEntity)value).ParentEntity = this;\r\n\t\t\t}\r\n" +
                        "\r\n\t\t\t");
#line 262 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = value;\r\n");
#line 263 "EntityTemplate.tt"
 if(prop.NavigationPropertyKeyDefaults.Any())
{
#line default
#line hidden
        this.Write("");
#line 265 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 265 "EntityTemplate.tt"
 PushIndent("\t\t\t"); 
#line default
#line hidden
        this.Write("");
#line 265 "EntityTemplate.tt"
 WriteParentPropertySetting(prop); 
#line default
#line hidden
        this.Write("");
#line 265 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 265 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 265 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\t\t\t");
#line 266 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PostSetMethodName));
#line default
#line hidden
        this.Write("(value);\r\n\t\t\t");
#line 267 "EntityTemplate.tt"
 if (prop.IsRelationToStatoAttualeCO)
			{
 				NewLine(); 
 PushIndent("\t\t\t"); 
#line default
#line hidden
        this.Write("if (OnStatoAttualePropertyChanged != null)");
#line 270 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("\tOnStatoAttualePropertyChanged(this, new StatoAttualeEventArgs(value));");
#line 270 "EntityTemplate.tt"
 NewLine(); 
 PopIndent(); 
			}
 			if (prop.IsRelationToPubblicazioneAttualeCO)
			{
#line default
#line hidden
        this.Write("");
#line 274 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 274 "EntityTemplate.tt"
 PushIndent("\t\t\t"); 
#line default
#line hidden
        this.Write("if (OnPubblicazioneAttualePropertyChanged != null)");
#line 275 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("\tOnPubblicazioneAttualePropertyChanged(this, new PubblicazioneEventArgs(value));");
#line 275 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 275 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 275 "EntityTemplate.tt"
 
			} 
#line default
#line hidden
        this.Write("\t\t\tOnPropertyChanged(\"");
#line 277 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\"); \r\n\t\t}\r\n\t}\r\n}\r\n");
#line 279 "EntityTemplate.tt"
}

	internal void WriteProperty(SingleNavigationProperty prop)
	{
		WriteField((dynamic)prop.BackingField);
		WritePresetMethod(prop);
		WritePostSetMethod(prop);
		WriteSetDependentSuggestion(prop);
		WriteSetDependentAdjustment(prop);
		NewLine();
		WriteAttributes(prop);
		WriteLine(string.Format("//{0} relation", prop.IsExternal ? "External" : "Internal"));
		WriteSingleNavigationProperty(prop);
	}

	protected virtual void WriteSingleNavigationProperty(SingleNavigationProperty prop)
	{
		WritePropertyHeader(prop, true);
#line default
#line hidden
        this.Write("{\r\n\t");
#line 293 "EntityTemplate.tt"
 WritePropertyGetHeader(prop, false); 
#line default
#line hidden
        this.Write(" { return ");
#line 293 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingFiledGetterValue));
#line default
#line hidden
        this.Write("; }\r\n\t");
#line 294 "EntityTemplate.tt"
 WritePropertySetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{\r\n\t\tif (!Object.Equals(value, ");
#line 296 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write("))\r\n\t\t{\r\n\t\t\tOnPropertyChanging(\"");
#line 298 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\");\r\n\t\t\t");
#line 299 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreSetMethodName));
#line default
#line hidden
        this.Write("(ref value);\r\n");
#line 300 "EntityTemplate.tt"
 if(prop.ResetChildPropertyInstructions.Any())
{
#line default
#line hidden
        this.Write("");
#line 302 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 302 "EntityTemplate.tt"
 PushIndent("\t\t\t"); 
#line default
#line hidden
        this.Write("");
#line 302 "EntityTemplate.tt"
 WriteResetChildRelations(prop); 
#line default
#line hidden
        this.Write("");
#line 302 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 302 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 302 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\t\t\t");
#line 303 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = value;\r\n");
#line 304 "EntityTemplate.tt"
 if(prop.NavigationPropertyKeyDefaults.Any())
{
#line default
#line hidden
        this.Write("");
#line 306 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 306 "EntityTemplate.tt"
 PushIndent("\t\t\t"); 
#line default
#line hidden
        this.Write("");
#line 306 "EntityTemplate.tt"
 WriteParentPropertySetting(prop); 
#line default
#line hidden
        this.Write("");
#line 306 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 306 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 306 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\t\t\t");
#line 307 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PostSetMethodName));
#line default
#line hidden
        this.Write("(value);\r\n\t\t\tOnPropertyChanged(\"");
#line 308 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\"); \r\n\t\t}\r\n\t}\r\n}\r\n");
#line 310 "EntityTemplate.tt"
}
	
	private void WriteResetChildRelations(SingleNavigationProperty prop)
	{
		foreach (var item in prop.ResetChildPropertyInstructions)
			WriteLine(item);
}

	internal void WriteProperty(CollectionNavigationProperty prop)
	{
		WriteField((dynamic)prop.BackingField);
		WritePresetMethod(prop);
		WritePostSetMethod(prop);
		WriteSetDependentSuggestion(prop);
		WriteSetDependentAdjustment(prop);
		NewLine();
		WriteAttributes(prop);
		WriteLine(string.Format("//{0} relation", prop.IsExternal ? "External" : "Internal"));		
		WriteCollectionNavigationProperty(prop);
	}
				
	private void WriteCollectionNavigationProperty(CollectionNavigationProperty prop)
	{		
		WritePropertyHeader(prop, true);
#line default
#line hidden
        this.Write("{\r\n\t");
#line 332 "EntityTemplate.tt"
 WritePropertyGetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{ \r\n\t\tif (");
#line 334 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" == null)\r\n\t\t{\r\n\t\t\t");
#line 336 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = new ");
#line 336 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write("(this);\r\n\t\t\tAddChildrenCollection(");
#line 337 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(");\r\n\t\t}\r\n\t\treturn ");
#line 339 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(";\r\n\t}\r\n\t");
#line 341 "EntityTemplate.tt"
 WritePropertySetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{\r\n\t\tif (!Object.Equals(value, ");
#line 343 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write("))\r\n\t\t{\r\n\t\t\tOnPropertyChanging(\"");
#line 345 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\");\r\n\t\t\t");
#line 346 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreSetMethodName));
#line default
#line hidden
        this.Write("(ref value);\r\n\r\n\t\t\tif (");
#line 348 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" != null)\r\n\t\t\t{\r\n\t\t\t\tRemoveChildrenCollection(");
#line 350 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(");\r\n\t\t\t}\r\n\t\t\t");
#line 352 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = value;\r\n\t\t\tAddChildrenCollection(");
#line 353 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(");\r\n\r\n\t\t\t");
#line 355 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PostSetMethodName));
#line default
#line hidden
        this.Write("(value);\r\n\t\t\tOnPropertyChanged(\"");
#line 356 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\"); \r\n\t\t}\r\n\t}\r\n}\r\n");
#line 358 "EntityTemplate.tt"
}

	protected void WriteParentPropertySetting(NavigationProperty prop)
	{		
#line default
#line hidden
        this.Write("");
#line 361 "EntityTemplate.tt"
 WriteObsoletePragma(prop.DisableObsolete, Pragma.Disable); 
#line default
#line hidden
        this.Write("if (value != null)\r\n{\r\n");
#line 362 "EntityTemplate.tt"
 PushIndent("\t"); 
 foreach (NavigationPropertyKeyDefault def in prop.NavigationPropertyKeyDefaults) {
			if(def.CheckNullValue){ 
#line default
#line hidden
        this.Write("");
#line 365 "EntityTemplate.tt"
 WriteLine(string.Format("if ({0}.HasValue)", def.Value)); 
#line default
#line hidden
        this.Write("");
#line 365 "EntityTemplate.tt"
 WriteLine(string.Format("{0} = {1}.Value;", def.FieldName, def.Value)); 
#line default
#line hidden
        this.Write("");
#line 365 "EntityTemplate.tt"
} else { 
#line default
#line hidden
        this.Write("");
#line 365 "EntityTemplate.tt"
 WriteLine(string.Format("{0} = {1};", def.FieldName, def.Value)); 
#line default
#line hidden
        this.Write("");
#line 365 "EntityTemplate.tt"
 } 
#line default
#line hidden
        this.Write("");
#line 365 "EntityTemplate.tt"
 } 
#line default
#line hidden
        this.Write("");
#line 365 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("}\r\n");
#line 366 "EntityTemplate.tt"
  var siProp = prop as SingleNavigationProperty; 
			if(siProp != null) {
				if(siProp.ResetChildInstructionKeys.Any())
				{
					WriteLine("else");
					WriteLine("{");
					PushIndent("\t");
					foreach (var item in siProp.ResetChildInstructionKeys) WriteLine(item);
					PopIndent();
					WriteLine("}");
				}
		}
#line default
#line hidden
        this.Write("");
#line 377 "EntityTemplate.tt"
 WriteObsoletePragma(prop.DisableObsolete, Pragma.Restore); 
#line default
#line hidden
        
#line 378 "EntityTemplate.tt"

	}

	protected void WriteNavigationProperyKeyDefaults(NavigationProperty prop)
	{		
		PushIndent("\t");
		foreach (NavigationPropertyKeyDefault def in prop.NavigationPropertyKeyDefaults) {
			if(def.CheckNullValue){
				WriteLine(string.Format("if ({0}.HasValue)", def.Value));
				WriteLine(string.Format("{0} = {1}.Value;", def.FieldName, def.Value));
			} else {
				WriteLine(string.Format("{0} = {1};", def.FieldName, def.Value));
			}
		}
		PopIndent();
	}

	internal void WriteProperty(InternalSingleFakeNavigationProperty prop)
	{
		WriteProperty((dynamic)prop.RemovedProperty);
		NewLine();
		WriteProperty((FakeNavigationProperty)prop);
	}

	internal void WriteProperty(FakeNavigationProperty prop)
	{
		WriteProperty((dynamic)prop.ExtensionProperty);
		NewLine();
		WritePresetMethod(prop);
		WritePostSetMethod(prop);
		WriteSetDependentSuggestion(prop);
		WriteSetDependentAdjustment(prop);
		NewLine();
		WriteLine(string.Format("//{0} relation", prop.IsExternal ? "External" : "Internal"));
		WriteFakeNavigationProperty(prop);
}	

	private void  WriteProperty(ExtensionCollectionProperty prop)
	{
		WriteField((dynamic)prop.BackingField);
		NewLine();
		WriteAttributes(prop);
		WritePropertyHeader(prop, true);
#line default
#line hidden
        this.Write("{\r\n\t");
#line 414 "EntityTemplate.tt"
 WritePropertyGetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{ \r\n\t\tif (");
#line 416 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" == null)\r\n\t\t{\r\n\t\t\t");
#line 418 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = new ");
#line 418 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.CollectionType));
#line default
#line hidden
        this.Write("(this);\r\n\t\t\tAddExtensionCollection(");
#line 419 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(");\t\t\t\r\n\t\t}\r\n\t\treturn ");
#line 421 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(";\r\n\t}\r\n\t");
#line 423 "EntityTemplate.tt"
 WritePropertySetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{\r\n\t\tif (");
#line 425 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" != null)\r\n\t\t{\r\n\t\t\tRemoveExtensionCollection(");
#line 427 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(");\r\n\t\t}\r\n\t\t");
#line 429 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(" = value;\r\n\t\tAddExtensionCollection(");
#line 430 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(");\t\t\t\r\n\t}\r\n}\r\n");
#line 432 "EntityTemplate.tt"
 
}	
	
	private void WriteFakeNavigationProperty(FakeNavigationProperty prop)
	{
		WriteAttributes(prop);
		WritePropertyHeader(prop, true);
#line default
#line hidden
        this.Write("{\r\n\t");
#line 441 "EntityTemplate.tt"
 WritePropertyGetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{ \r\n\t\treturn ");
#line 443 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ExtensionProperty.Name));
#line default
#line hidden
        this.Write(".FirstOrDefault();\r\n\t}\r\n\t");
#line 445 "EntityTemplate.tt"
 WritePropertySetHeader(prop, true); 
#line default
#line hidden
        this.Write("\t{\r\n\t\tif (");
#line 447 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ExtensionProperty.Name));
#line default
#line hidden
        this.Write(".Count > 0 && !ReferenceEquals(");
#line 447 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ExtensionProperty.Name));
#line default
#line hidden
        this.Write("[0], value))\r\n\t\t{\r\n\t\t\tvar entity = ");
#line 449 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ExtensionProperty.Name));
#line default
#line hidden
        this.Write("[0];\r\n");
#line 450 "EntityTemplate.tt"
 if(prop is ICanRemoveProperty){ 
#line default
#line hidden
        this.Write("\t\t\tValidateInternalRelationCondition<");
#line 451 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(">(\"");
#line 451 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\", \"");
#line 451 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(((ICanRemoveProperty)prop).RemovedProperty.Name));
#line default
#line hidden
        this.Write("\", value);\r\n\r\n");
#line 453 "EntityTemplate.tt"
 } 
#line default
#line hidden
        this.Write("\t\t\tOnPropertyChanging(\"");
#line 455 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\");\r\n\t\t\t");
#line 456 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreSetMethodName));
#line default
#line hidden
        this.Write("(ref value);\r\n\t\t\t");
#line 457 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ExtensionProperty.Name));
#line default
#line hidden
        this.Write(".RemoveAt(0);\r\n\r\n\t\t\tif (value != null)\r\n\t\t\t{\r\n\t\t\t\t");
#line 460 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ExtensionProperty.Name));
#line default
#line hidden
        this.Write(".Add(value);\r\n");
#line 461 "EntityTemplate.tt"
 if(prop.NavigationPropertyKeyDefaults.Any()){
#line default
#line hidden
        this.Write("");
#line 463 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 463 "EntityTemplate.tt"
 PushIndent("\t\t\t"); 
#line default
#line hidden
        this.Write("");
#line 463 "EntityTemplate.tt"
 WriteNavigationProperyKeyDefaults(prop); 
#line default
#line hidden
        this.Write("");
#line 463 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 463 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 463 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\t\t\t}\r\n");
#line 465 "EntityTemplate.tt"
 if(prop is ICanRemoveProperty){ 
#line default
#line hidden
        this.Write("\t\t\telse\r\n\t\t\t{\r\n\t\t\t\t");
#line 467 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(((ICanRemoveProperty)prop).RemovedProperty.Name));
#line default
#line hidden
        this.Write(" = entity;\r\n\t\t\t}\r\n");
#line 469 "EntityTemplate.tt"
 } 
#line default
#line hidden
        this.Write("\r\n\t\t\t");
#line 471 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PostSetMethodName));
#line default
#line hidden
        this.Write("(value);\r\n\t\t\tOnPropertyChanged(\"");
#line 472 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\");\r\n\t\t}\r\n\t\telse if (value != null)\r\n\t\t{\r\n");
#line 475 "EntityTemplate.tt"
 if(prop is ICanRemoveProperty){ 
#line default
#line hidden
        this.Write("\t\t\tValidateInternalRelationCondition<");
#line 476 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(">(\"");
#line 476 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\", \"");
#line 476 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(((ICanRemoveProperty)prop).RemovedProperty.Name));
#line default
#line hidden
        this.Write("\", value);\r\n\r\n");
#line 478 "EntityTemplate.tt"
 } 
#line default
#line hidden
        this.Write("\t\t\tOnPropertyChanging(\"");
#line 480 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\");\r\n\t\t\t");
#line 481 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreSetMethodName));
#line default
#line hidden
        this.Write("(ref value);\r\n\t\t\t");
#line 482 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ExtensionProperty.Name));
#line default
#line hidden
        this.Write(".Add(value); \r\n");
#line 483 "EntityTemplate.tt"
 if(prop.NavigationPropertyKeyDefaults.Any()){
#line default
#line hidden
        this.Write("");
#line 485 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 485 "EntityTemplate.tt"
 PushIndent("\t\t"); 
#line default
#line hidden
        this.Write("");
#line 485 "EntityTemplate.tt"
 WriteNavigationProperyKeyDefaults(prop); 
#line default
#line hidden
        this.Write("");
#line 485 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 485 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 485 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\t\t\t");
#line 486 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PostSetMethodName));
#line default
#line hidden
        this.Write("(value);\r\n\t\t\tOnPropertyChanged(\"");
#line 487 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Name));
#line default
#line hidden
        this.Write("\");\r\n\t\t}\r\n\t}\r\n}\r\n");
#line 489 "EntityTemplate.tt"
 }

	protected virtual void WriteBackingField(Property prop)
	{
#line default
#line hidden
        this.Write("");
#line 493 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.AccessModifier.ToCode()));
#line default
#line hidden
        this.Write(" ");
#line 493 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(" ");
#line 493 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.BackingField.Name));
#line default
#line hidden
        this.Write(";\r\n");
#line 494 "EntityTemplate.tt"
} 
	
	protected virtual void WritePreGetMethod(IPartialMethodAware prop)
	{
#line default
#line hidden
        this.Write("partial void ");
#line 497 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreGetMethodName));
#line default
#line hidden
        this.Write("(ref ");
#line 497 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(" value);\r\n");
#line 498 "EntityTemplate.tt"
}
	
	protected virtual void WritePresetMethod(IPartialMethodAware prop)
	{
#line default
#line hidden
        this.Write("partial void ");
#line 501 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PreSetMethodName));
#line default
#line hidden
        this.Write("(ref ");
#line 501 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(" value);\r\n");
#line 502 "EntityTemplate.tt"
}
	
	protected virtual void WritePostSetMethod(IPartialMethodAware prop)
	{
#line default
#line hidden
        this.Write("partial void ");
#line 505 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PostSetMethodName));
#line default
#line hidden
        this.Write("(");
#line 505 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.Type));
#line default
#line hidden
        this.Write(" value);\r\n");
#line 506 "EntityTemplate.tt"
}		

		protected virtual void WriteSetDependentSuggestion(IPartialMethodAware prop)
		{
			if(prop.IsAutomatedEntityOrDerived) 
		{
#line default
#line hidden
        this.Write("[SetDependentSuggestionInvokerAttribute(");
#line 510 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ClassName));
#line default
#line hidden
        this.Write(".Informations.");
#line 510 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.InformationsPropertyName ?? prop.PropName));
#line default
#line hidden
        this.Write(")]\r\npartial void ");
#line 510 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PropName));
#line default
#line hidden
        this.Write("_SetDependentSuggestion();\r\n");
#line 511 "EntityTemplate.tt"
} }
	
			protected virtual void WriteSetDependentAdjustment(IPartialMethodAware prop)
		{
			if(prop.IsAutomatedEntityOrDerived) 
		{
#line default
#line hidden
        this.Write("[SetDependentAdjustmentInvokerAttribute(");
#line 515 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.ClassName));
#line default
#line hidden
        this.Write(".Informations.");
#line 515 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.InformationsPropertyName ?? prop.PropName));
#line default
#line hidden
        this.Write(")]\r\npartial void ");
#line 515 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(prop.PropName));
#line default
#line hidden
        this.Write("_SetDependentAdjustment();\r\n");
#line 516 "EntityTemplate.tt"
}}

	internal void WriteMethod(DelegateParentEqualsMethod m)
	{
		WriteMethodHeader(m, true);
#line default
#line hidden
        this.Write("{\r\n\treturn base.Equals(obj);\r\n}\r\n");
#line 520 "EntityTemplate.tt"
}

	internal void WriteMethod(DelegateParentGetHashCodeMethod m)
	{
		WriteMethodHeader(m, true);
#line default
#line hidden
        this.Write("{\r\n\treturn base.GetHashCode();\r\n}\r\n");
#line 525 "EntityTemplate.tt"
}

	internal void WriteMethod(EqualsEntityKeyMethodInfo m)
	{
		WriteMethodHeader(m, true);
		bool anyObsolete = m.ComparisonProperties.Cast<EntityProperty>().Any(p => p.IsObsolete);
#line default
#line hidden
        this.Write("{\r\n\tif (!base.Equals(obj))\r\n\t\treturn false;\r\n");
#line 532 "EntityTemplate.tt"
 if (anyObsolete) {
#line default
#line hidden
        this.Write("");
#line 533 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 533 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("");
#line 533 "EntityTemplate.tt"
 WriteObsoletePragma(true, Pragma.Disable); 
#line default
#line hidden
        this.Write("");
#line 533 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 533 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\t");
#line 534 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(m.ClassName));
#line default
#line hidden
        this.Write(" other = (");
#line 534 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(m.ClassName));
#line default
#line hidden
        this.Write(")obj;\r\n");
#line 535 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("if (");
#line 536 "EntityTemplate.tt"
 var last = m.ComparisonProperties.Last();
			foreach (var item in m.ComparisonProperties) {
 				Write("!object.Equals(" + item.Name + ", other." + item.Name + ")");
				if(item != last) Write(" || ");
			}
#line default
#line hidden
        this.Write(")");
#line 540 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("\t\r\n\t\treturn false;\r\n\treturn true;\r\n");
#line 542 "EntityTemplate.tt"
 if(anyObsolete) {
#line default
#line hidden
        this.Write("");
#line 543 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("");
#line 543 "EntityTemplate.tt"
 WriteObsoletePragma(true, Pragma.Restore); 
#line default
#line hidden
        this.Write("");
#line 543 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 543 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("}\r\n");
#line 545 "EntityTemplate.tt"
}

	internal void WriteMethod(GetEntityKeyHashCodeMethod m)
	{
		WriteMethodHeader(m, true);
		bool anyObsolete = m.ComparisonProperties.Cast<EntityProperty>().Any(p => p.IsObsolete);
#line default
#line hidden
        this.Write("{\r\n");
#line 551 "EntityTemplate.tt"
 if(anyObsolete) {
#line default
#line hidden
        this.Write("");
#line 552 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("");
#line 552 "EntityTemplate.tt"
 WriteObsoletePragma(true, Pragma.Disable); 
#line default
#line hidden
        this.Write("");
#line 552 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 552 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\treturn ");
#line 553 "EntityTemplate.tt"
 var last = m.ComparisonProperties.Last();
			foreach (var item in m.ComparisonProperties) {
  				if(item.IsNullableType)
 					Write("(" + item.Name + " != null ? " + item.Name + ".GetHashCode() : 0)");
				else 	Write(item.Name + ".GetHashCode()");
 					if(item != last) Write(" ^ ");
			}
			WriteLine(";");
#line default
#line hidden
        this.Write("");
#line 559 "EntityTemplate.tt"
 if(anyObsolete) {
#line default
#line hidden
        this.Write("");
#line 560 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("");
#line 560 "EntityTemplate.tt"
 WriteObsoletePragma(true, Pragma.Restore); 
#line default
#line hidden
        this.Write("");
#line 560 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 560 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("}\r\n");
#line 562 "EntityTemplate.tt"
}

	internal void WriteMethod(EqualsEntityMethodInfo m)
	{
		WriteMethodHeader(m, true);
		bool anyObsolete = m.ComparisonProperties.Cast<EntityProperty>().Any(p => p.IsObsolete);
#line default
#line hidden
        this.Write("{\r\n\tif (!base.Equals(obj))\r\n\t\treturn false;\r\n");
#line 569 "EntityTemplate.tt"
 if (anyObsolete) {
#line default
#line hidden
        this.Write("");
#line 570 "EntityTemplate.tt"
 NewLine(); 
#line default
#line hidden
        this.Write("");
#line 570 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("");
#line 570 "EntityTemplate.tt"
 WriteObsoletePragma(true, Pragma.Disable); 
#line default
#line hidden
        this.Write("");
#line 570 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 570 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\t");
#line 571 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(m.ClassName));
#line default
#line hidden
        this.Write(" other = (");
#line 571 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(m.ClassName));
#line default
#line hidden
        this.Write(")obj;\r\n");
#line 572 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("if (");
#line 573 "EntityTemplate.tt"
 var last = m.ComparisonProperties.Last();
			foreach (var item in m.ComparisonProperties) {
 				Write("!object.Equals(" + item.Name + ", other." + item.Name + ")");
				if(item != last) Write(" || ");
			}
#line default
#line hidden
        this.Write(")");
#line 577 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("\t\r\n\t\treturn false;\r\n\r\n\tif (!CustomEqualityEvaluationForAddedItems(other))\r\n\t\tretur" +
                        "n false;\r\n\r\n\tICanExtendEntityEquals<");
#line 581 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(m.ClassName));
#line default
#line hidden
        this.Write("> exp = this as ICanExtendEntityEquals<");
#line 581 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(m.ClassName));
#line default
#line hidden
        this.Write(">;\r\n\tif (exp == null)\r\n\t\treturn true;\r\n\treturn exp.ExtendEquals(other);\r\n");
#line 584 "EntityTemplate.tt"
 if(anyObsolete) {
#line default
#line hidden
        this.Write("");
#line 585 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("");
#line 585 "EntityTemplate.tt"
 WriteObsoletePragma(true, Pragma.Restore); 
#line default
#line hidden
        this.Write("");
#line 585 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 585 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("}\r\n");
#line 587 "EntityTemplate.tt"
}

	internal void WriteMethod(GetEntityHashCodeMethod m)
	{
		WriteMethodHeader(m, true);
		bool anyObsolete = m.ComparisonProperties.Cast<EntityProperty>().Any(p => p.IsObsolete);
#line default
#line hidden
        this.Write("{\r\n");
#line 593 "EntityTemplate.tt"
 if(anyObsolete) {
#line default
#line hidden
        this.Write("");
#line 594 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("");
#line 594 "EntityTemplate.tt"
 WriteObsoletePragma(true, Pragma.Disable); 
#line default
#line hidden
        this.Write("");
#line 594 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 594 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\tint hashCode = ");
#line 595 "EntityTemplate.tt"
 var last = m.ComparisonProperties.Last();
			foreach (var item in m.ComparisonProperties) {
  				if(item.IsNullableType)
 					Write("(" + item.Name + " != null ? " + item.Name + ".GetHashCode() : 0)");
				else 	Write(item.Name + ".GetHashCode()");
 					if(item != last) Write(" ^ ");
			}
			WriteLine(";");
#line default
#line hidden
        this.Write("");
#line 601 "EntityTemplate.tt"
 if(anyObsolete) {
#line default
#line hidden
        this.Write("");
#line 602 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("");
#line 602 "EntityTemplate.tt"
 WriteObsoletePragma(true, Pragma.Restore); 
#line default
#line hidden
        this.Write("");
#line 602 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 602 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\tICanExtendEntityEquals<");
#line 603 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(m.Class.Name));
#line default
#line hidden
        this.Write("> exp = this as ICanExtendEntityEquals<");
#line 603 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(m.Class.Name));
#line default
#line hidden
        this.Write(">;\r\n\t\t\tif (exp == null)\r\n\t\t\t\treturn hashCode;\r\n\t\t\treturn hashCode ^ exp.Extend" +
                        "GetHashCode();\r\n}\r\n");
#line 606 "EntityTemplate.tt"
}

	internal void WriteMethod(EqOperatorMethod op)
	{
		WriteMethodHeader(op, true);
#line default
#line hidden
        this.Write("{\r\n\treturn (object)obj == null ? (object)other == null : obj.Equals(other);\r\n}\r" +
                        "\n");
#line 610 "EntityTemplate.tt"
}
		
	internal void WriteMethod(NeqOperatorMethod op)
	{
		WriteMethodHeader(op, true);
#line default
#line hidden
        this.Write("{\r\n\treturn !(obj == other);\r\n}\r\n");
#line 615 "EntityTemplate.tt"
}
		
	internal void WriteMethod(AttachEntityMethod m)
	{
		if(m.Overrides.Any()) 
		{
			if(m.Overrides.Count == 1)
			{
				WriteTypedAttachEntity(m);
			}
			else
			{
				WriteUntypedAttachEntity(m);
			}
		}
	}

	internal void WriteConstructor(EntityConstructorInfo cInfo)
	{
		var parameters = ParameterDefinition(cInfo.Parameters);
		var resendedParams = ParameterCall(cInfo.PassToBaseConstructor);
		WriteAttributes(cInfo);
#line default
#line hidden
        this.Write("");
#line 634 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(cInfo.AccessModifier.ToCode()));
#line default
#line hidden
        this.Write(" ");
#line 634 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(cInfo.ClassName));
#line default
#line hidden
        this.Write("(");
#line 634 "EntityTemplate.tt"
 WriteIf(!string.IsNullOrEmpty(parameters), parameters); 
#line default
#line hidden
        this.Write(")\r\n");
#line 635 "EntityTemplate.tt"
 WriteLineIf(!string.IsNullOrEmpty(resendedParams), 
				string.Format("\t : base({0})", resendedParams)); 
#line default
#line hidden
        this.Write("{ \r\n");
#line 637 "EntityTemplate.tt"
 if(cInfo.Defaults.Any()) {
#line default
#line hidden
        this.Write("");
#line 638 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("");
#line 638 "EntityTemplate.tt"
 cInfo.Defaults.OrderBy(d => d.Order).EachFast((dynamic d) => WriteDefaults(d), () => { }); 
#line default
#line hidden
        this.Write("");
#line 638 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 638 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("\tPartialConstructor();\r\n");
#line 640 "EntityTemplate.tt"
 if(cInfo.CtorInstructions.Any()) {
#line default
#line hidden
        this.Write("");
#line 641 "EntityTemplate.tt"
 PushIndent("\t"); 
#line default
#line hidden
        this.Write("");
#line 641 "EntityTemplate.tt"
 WriteCtorInstructions(cInfo.CtorInstructions); 
#line default
#line hidden
        this.Write("");
#line 641 "EntityTemplate.tt"
 PopIndent(); 
#line default
#line hidden
        this.Write("");
#line 641 "EntityTemplate.tt"
} 
#line default
#line hidden
        this.Write("}\t\r\n\r\npartial void PartialConstructor();\r\n");
#line 643 "EntityTemplate.tt"
}

	protected virtual void WriteUntypedAttachEntity(AttachEntityMethod m)
	{
#line default
#line hidden
        this.Write("protected override sealed void AttachEntity(");
#line 647 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(m.NameItem));
#line default
#line hidden
        this.Write(" item)\r\n{\r\n\tswitch (((IEntityCollection)this).ParentEntity.GetType().Name)\r\n\t{" +
                        "\r\n");
#line 650 "EntityTemplate.tt"
 var last = m.Overrides.Last();
		  foreach (var item in m.Overrides) { 
#line default
#line hidden
        this.Write("");
#line 651 "EntityTemplate.tt"
 WriteObsoletePragma(item.DisableObsolete, Pragma.Disable); 
#line default
#line hidden
        this.Write("\t\tcase \"");
#line 652 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(item.ConstructorOverloadType));
#line default
#line hidden
        this.Write("\":\r\n\t\t\t{\r\n\t\t\t\t");
#line 654 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(item.ConstructorOverloadType));
#line default
#line hidden
        this.Write(" parentEntity = (");
#line 654 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(item.ConstructorOverloadType));
#line default
#line hidden
        this.Write(")((IEntityCollection)this).ParentEntity;\r\n\t\t\t\tif (parentEntity != null)\r\n\t\t\t" +
                        "\t{\r\n\t\t\t\t\titem.");
#line 656 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(item.ParentPropertyName));
#line default
#line hidden
        this.Write(" = parentEntity;\r\n");
        this.Write("\t\t\t\t}\r\n\t\t\t}\r\n\t\t\tbreak;\r\n");
#line 661 "EntityTemplate.tt"
 if(item != last) WriteLine(string.Empty); 
#line default
#line hidden
        this.Write("");
#line 662 "EntityTemplate.tt"
  WriteObsoletePragma(item.DisableObsolete, Pragma.Restore); 
#line default
#line hidden
        this.Write("");
#line 662 "EntityTemplate.tt"
 } 
#line default
#line hidden
        this.Write("\t\t\r\n\t}\r\n}\r\n");
#line 665 "EntityTemplate.tt"
}

	protected virtual void WriteTypedAttachEntity(AttachEntityMethod m)
	{
		var now = m.Overrides.Last();
#line default
#line hidden
        this.Write("protected override sealed void AttachEntity(");
#line 669 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(m.NameItem));
#line default
#line hidden
        this.Write(" item)\r\n{\r\n\t");
#line 671 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(now.ConstructorOverloadType));
#line default
#line hidden
        this.Write(" parentEntity = ((IEntityCollection)this).ParentEntity as ");
#line 671 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(now.ConstructorOverloadType));
#line default
#line hidden
        this.Write(";\r\n    if (parentEntity != null)\r\n    {\r\n\t\titem.");
#line 673 "EntityTemplate.tt"
        this.Write(this.ToStringHelper.ToStringWithCulture(now.ParentPropertyName));
#line default
#line hidden
        this.Write(" = parentEntity;\r\n");
        this.Write("\t}\r\n}\r\n");
#line 678 "EntityTemplate.tt"

	}
private void WriteDefaults(PropertyDefault def)
{
	throw new System.ApplicationException("Something bad happened with dynamic binding :( !");
}

private void WriteDefaults(PrimitivePropertyDefault def)
{
	WriteLine(string.Format("{0} = {1};", def.FieldName, def.Value));
}

private void WriteDefaults(InternalPropertyDefault def)
{
	WriteLine(string.Format("{0} = new {1}(this);", def.FieldName, def.TypeName));
}

private void WriteDefaults(ExternalPropertyDefault def)
{
	WriteLine(string.Format("{0} = new {1}();", def.FieldName, def.TypeName));
}    

    
    #line default
    #line hidden
}

#line default
#line hidden
}
