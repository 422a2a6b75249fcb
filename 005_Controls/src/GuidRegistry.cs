/*
 * Holds fifteen fixed Guid values as public static fields, created once when the class is first
 * used. Nothing in the class reads them, so their meaning rests with the code that uses them.
 */
using System;

public sealed class GuidRegistry
{
	/// <summary>
	/// The Guid(string) constructor accepts 32 hex digits without hyphens. A malformed string would
	/// throw while the type initializes, making every field unusable.
	/// </summary>
	public static Guid RegistryGuid01 = new Guid("DD5AC238C58340bb8A09FCCC1D3D8600");
	public static Guid RegistryGuid02 = new Guid("16978DA151924fdb8C688FE87C2281BA");
	public static Guid RegistryGuid03 = new Guid("86994673C5F947d1854B8A29F27E041A");
	public static Guid RegistryGuid04 = new Guid("0DE3078D453542d9AB8B3A48B95C604E");
	public static Guid RegistryGuid05 = new Guid("672C3FDF3E174270BF470DBAECE6144F");
	public static Guid RegistryGuid06 = new Guid("2BDA4BE534A746bc9C41DB3EFC99118C");
	public static Guid RegistryGuid07 = new Guid("1608605CC99A4cfd973240016A8EC47C");
	public static Guid RegistryGuid08 = new Guid("9B225B29B3764e21BE7786B1926598C5");
	public static Guid RegistryGuid09 = new Guid("63498A2C5B554389BDB52C4FFE22F5F1");
	public static Guid RegistryGuid10 = new Guid("60BE28DDCB9B4b04B1E4EA91AE8E8F74");
	public static Guid RegistryGuid11 = new Guid("5B18C674D8CF446d8154E4913A2F4A65");
	public static Guid RegistryGuid12 = new Guid("B95F196FCE14466188F0AE4BCC42C430");
	public static Guid RegistryGuid13 = new Guid("718433B944AC4f2882CD0A1FA3969B3F");
	public static Guid RegistryGuid14 = new Guid("A8A86F6BBAFD4550BB9148819478B8E8");
	public static Guid RegistryGuid15 = new Guid("98F51AA8D32448d7A97DD43576F4179F");
}
