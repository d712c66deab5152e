// DevExpress stand-in, part 065: the namespace DevExpress.XtraGrid.Repository, which forms import (C# `using` needs it to exist).
namespace DevExpress.XtraGrid.Repository
{
	/// <summary>Marks the namespace; the forms that import it use none of its types.</summary>
	public static class RepositoryNamespace { }
}
