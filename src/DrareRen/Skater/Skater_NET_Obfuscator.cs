/*
 * Attribute for assemblies and classes, carrying one public string field.
 */
using System;
using Microsoft.VisualBasic;

namespace DrareRen.Skater
{

	[AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class)]
	public class Skater_NET_Obfuscator : System.Attribute
	{
		public string s_Message;
	}
}
