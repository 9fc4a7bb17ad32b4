/*
 * Validation attribute that allows at most one public instance property in a GroupName to hold a
 * non-default value. Each check reflects over the validated type to find every property carrying
 * this attribute with the same GroupName, reads their values from the instance, and fails if more
 * than one is set. The validated value itself isn't consulted. Failures are always errors, never
 * warnings.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Reflection;

using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.MetaData.Validations
{
	public class ExclusiveGroupAttribute : DescriptorValidation
	{
		public ExclusiveGroupAttribute(string groupName)
		{
			GroupName = groupName;
		}

		public string GroupName { get; set; }

		/// <summary>
		/// The getter always returns false, whatever the setter stores in the base.
		/// </summary>
		public override bool IsWarning
		{
			get
			{
				return false;
			}

			protected set
			{
				base.IsWarning = value;
			}
		}

		public override MessageCodes ValidationCode
		{
			get { return MessageCodes.InvalidExclusiveGroup; }
		}
		protected override ValidationResult IsValid(object value, ValidationContext validationContext)
		{
			var members = validationContext.ObjectType.GetProperties(BindingFlags.Instance | BindingFlags.Public)
				.Where(p => p.CustomAttributes.Any(a => a.AttributeType == typeof(ExclusiveGroupAttribute)))
				.Select(p => new { PropertyInfo = p, ExclusiveGroupAttribute = p.GetCustomAttribute<ExclusiveGroupAttribute>() })
				.Where(p => p.ExclusiveGroupAttribute.GroupName == GroupName);

			var exclProp = new List<string>();

			foreach (var member in members)
			{
				var currValue = member.PropertyInfo.GetValue(validationContext.ObjectInstance);
				var defValue = GetDefaultValue(member.PropertyInfo.PropertyType);

				// For group G with int A = 0, string B = "x" and int? C = 3, only B and C count as
				// set. Two set properties make the check fail.
				if (currValue != null && !currValue.Equals(defValue))
					exclProp.Add(member.PropertyInfo.Name);
			}

			if (exclProp.Count > 1)
				return BuildDescriptorValidationResult(validationContext);

			return ValidationResult.Success;
		}

		protected override string[] ComposeMessageArguments(string propertyDescription)
		{
			// The group name comes first, then the member name.
			return new string[] { GroupName, propertyDescription };
		}

		private object GetDefaultValue(Type t)
		{
			// Non-nullable value types compare against their zero default, such as 0 or false.
			// Nullable and reference types default to null, so an empty string counts as set.
			return t.IsValueType && Nullable.GetUnderlyingType(t) == null ? Activator.CreateInstance(t) : null;
		}
	}
}
