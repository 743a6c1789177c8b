/*
 * Uses reflection to read and set A/B experiment choices. A static field of a given type counts as
 * an experiment when its field type carries WombatExperimentAttribute, and that type's members
 * marked WombatExperimentOptionAttribute are its options. GetRequestString lists each experiment
 * id with its option ids. ProcessResponseString reads dot-separated "experiment-option" pairs and
 * assigns the matching member to the static field. Both swallow every exception, leaving what was
 * already built or assigned.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace WombatLib
{
	[AttributeUsage(AttributeTargets.All)]
	public class WombatExperimentAttribute : Attribute
	{
		public readonly int ExperimentId;
		
		public WombatExperimentAttribute(int id)
		{
			ExperimentId = id;
		}
	}
	
	public class WombatExperimentOptionAttribute : Attribute
	{
		public readonly int OptionId;
		
		public WombatExperimentOptionAttribute(int id)
		{
			OptionId = id;
		}
	}

	internal static class ExperimentHelper
	{
		/// <summary>
		/// For example, experiment 7 with options 1 and 2 gives "7_1-2-.". A trailing hyphen stays
		/// after the last option.
		/// </summary>
		internal static string GetRequestString(Type experimentType)
		{
			var ret = "";
			try
			{
				foreach (var field in experimentType.GetRuntimeFields())
				{
					if (field.IsStatic)
					{
						var type = field.FieldType;
						var typeD = type.GetTypeInfo();
						var wat = typeD.GetCustomAttribute<WombatExperimentAttribute>();
						if (wat != null)
						{
							ret += "" + wat.ExperimentId + "_";
							foreach (var e in typeD.DeclaredMembers)
							{
								var wee = e.GetCustomAttribute<WombatExperimentOptionAttribute>();
								if (wee != null)
								{
									ret += "" + wee.OptionId;
									ret += "-";
								}
							}
							ret += ".";
						}
					}
				}
			}
			catch
			{
			}
			return ret;
		}
		
		internal static void ProcessResponseString(string response, Type experimentType)
		{
			// If two fields share an experiment id, the later one overwrites the earlier.
			var fields = new Dictionary<long, FieldInfo>();
			try
			{
				foreach (var field in experimentType.GetRuntimeFields())
				{
					if (field.IsStatic)
					{
						var type = field.FieldType;
						var typeD = type.GetTypeInfo();
						var wat = typeD.GetCustomAttribute<WombatExperimentAttribute>();
						if (wat != null)
						{
							fields[wat.ExperimentId] = field;
						}
					}
				}
				// For example, "7-2.9-1" sets experiment 7's field to the member with OptionId 2,
				// and experiment 9's field to the member with OptionId 1.
				var parts = response.Split(new[] {'.'}, StringSplitOptions.RemoveEmptyEntries);
				foreach (var part in parts)
				{
					var ids = part.Split('-');
					// A malformed part throws, and the catch then skips all remaining parts; parts
					// already applied stay set.
					var expId = long.Parse(ids[0]);
					var variantId = long.Parse(ids[1]);
					
					if (fields.ContainsKey(expId))
					{
						foreach (var element in fields[expId].FieldType.GetTypeInfo().DeclaredMembers)
						{
							var vid = element.GetCustomAttribute<WombatExperimentOptionAttribute>();
							if (vid != null)
							{
								if (vid.OptionId == variantId)
								{
									// Enum.Parse turns the member name into its value, and
									// SetValue takes a null target because the field is static.
									fields[expId].SetValue(null, Enum.Parse(element.DeclaringType, element.Name));
									break;
								}
							}
						}
					}
				}
			}
			catch
			{
			}
		}
	}
}
