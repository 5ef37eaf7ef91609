using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using Gallanex.Common.Utilities;

#region Version
internal sealed class AssemblyInfo
{
  public void New()
  {

  }


  public bool BetaRelease
  {
    get
    {
      return true;
    }
  }
  public System.String Copyright
  {
    get
    {
      System.Reflection.AssemblyCopyrightAttribute myAssemblyCopyrightAttribute =
        (System.Reflection.AssemblyCopyrightAttribute)System.Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(),
        typeof(System.Reflection.AssemblyCopyrightAttribute));
      return myAssemblyCopyrightAttribute.Copyright;
    }
  }
  public System.String Company
  {
    get
    {
      System.Reflection.AssemblyCompanyAttribute myCompanyAttribute =
           (System.Reflection.AssemblyCompanyAttribute)System.Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(),
        typeof(System.Reflection.AssemblyCompanyAttribute));
      return myCompanyAttribute.Company.ToString();
    }
  }
  public System.String FileVersion
  {
    get
    {
      System.Reflection.AssemblyFileVersionAttribute myFileVersionAttribute =
        (System.Reflection.AssemblyFileVersionAttribute)System.Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(),
        typeof(System.Reflection.AssemblyFileVersionAttribute));
      return myFileVersionAttribute.Version;
    }
  }
  public System.String Description
  {
    get
    {
      System.Reflection.AssemblyDescriptionAttribute myFileVersionAttribute =
        (System.Reflection.AssemblyDescriptionAttribute)System.Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(),
        typeof(System.Reflection.AssemblyDescriptionAttribute));
      return myFileVersionAttribute.Description.ToString();
    }
  }

}



#endregion
