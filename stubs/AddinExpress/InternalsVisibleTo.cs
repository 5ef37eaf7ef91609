// The framework's internal members are overridden by 001 AddinExpress.Extensions and set by the host example and its tests.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("AddinExpress.Extensions")]
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("AddinExpressHost")]
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("AddinExpressExtensions.Tests")]
