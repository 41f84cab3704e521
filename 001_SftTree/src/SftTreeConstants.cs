using System;

namespace SftTree
{
	/// <summary>Alignment of a cell's, column's or row's text and picture.</summary>
	public enum SftTreeAlignConstants
	{
		sftAlignLeft = 0,
		sftAlignCenter = 1,
		sftAlignRight = 2,
	}

	/// <summary>
	/// Column style bits. Language columns are given style 12, so the hidden bit must lie outside
	/// 4 and 8.
	/// </summary>
	[Flags]
	public enum SftTreeColumnStyleConstants
	{
		sftColumnStyleColumnHidden = 0x100,
	}

	/// <summary>Which items SortDependents sorts: the top-level items only, or the dependents.</summary>
	public enum SftTreeSortTypeConstants
	{
		sftTopOnly = 0,
		sftDependentOnly = 10,
	}
}
