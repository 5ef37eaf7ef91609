using System.Reflection;

public class AssemblyInfo
{	

	/// <summary>
	/// Define the properties of this assembly
	/// </summary>
  private System.Type myType;
  public AssemblyInfo()
  {
		// Replace this type with one of the types in
		// this assembly to get an instance of Assemlby
		myType = typeof(AIAU);	
  }

	public bool TrialRegistrationOnly
	{
		get{return true;}
	}

	public bool BetaRelease
	{
		get{return false;}
	}

	public bool NetworkVersion
	{
		get{return false;}
	}

	public string SKU
	{
		get{return "DCTUO70";}
	}
			
	public string WebAboutPage
	{
		get{return "http://www.productsite.example";}
	}

	public string ProductDescription
	{
		get{return "Turns off ACT's automatic update service.";}
	}

	public int TrialPeriod
	{
		get{return 30;}
	}

  /// <summary>
  /// Returns the Name assembly.
  /// </summary>
  public string AsmName    {
  get {

  return myType.Assembly.GetName().Name; }}
  /// <summary>
  /// Returns the FullName of the assembly.
  /// </summary>
  public string AsmFQName  {
  get { 
  return myType.Assembly.GetName().FullName; }}
  /// <summary>
  /// Returns the CodeBase of the assembly.
  /// </summary>
  public string CodeBase   {
  get { return myType.Assembly.Location; }}
  /// <summary>
  /// Returns the Copyright of the assembly.
  /// </summary>
  public string Copyright  {
    get {
       AssemblyCopyrightAttribute ct = (AssemblyCopyrightAttribute)System.Attribute.GetCustomAttribute(myType.Assembly, typeof(AssemblyCopyrightAttribute));
        return ct == null ? string.Empty : ct.Copyright; }}
  /// <summary>
  /// Returns the Company of the assembly.
  /// </summary>
  public string Company    {
    get {
      AssemblyCompanyAttribute ct = (AssemblyCompanyAttribute)System.Attribute.GetCustomAttribute(myType.Assembly, typeof(AssemblyCompanyAttribute));
        return ct == null ? string.Empty : ct.Company; }}
  /// <summary>
  /// Returns the Description of the assembly.
  /// </summary>
  public string Description    {
    get {
            AssemblyDescriptionAttribute ct = (AssemblyDescriptionAttribute)System.Attribute.GetCustomAttribute(myType.Assembly, typeof(AssemblyDescriptionAttribute));
        return ct == null ? string.Empty : ct.Description; }}
  /// <summary>
  /// Returns the Product of the assembly.
  /// </summary>
  public string Product    {
    get {
            AssemblyProductAttribute ct = (AssemblyProductAttribute)System.Attribute.GetCustomAttribute(myType.Assembly, typeof(AssemblyProductAttribute));
        return ct == null ? string.Empty : ct.Product; }}
  /// <summary>
  /// Returns the Title of the assembly.
  /// </summary>
  public string Title    {
    get {
            AssemblyTitleAttribute ct = (AssemblyTitleAttribute)System.Attribute.GetCustomAttribute(myType.Assembly, typeof(AssemblyTitleAttribute));
        return ct == null ? string.Empty : ct.Title; }}
  /// <summary>
  /// Returns the Version of the assembly.
  /// </summary>
  public string Version     {
  get {
  return myType.Assembly.GetName().Version.ToString(); }}
}
