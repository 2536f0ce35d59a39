namespace EvreRex.TouchList
{
  using System;
  using System.Linq.Expressions;

  /// <summary>
  /// Small helpers shared by the item styles.
  /// </summary>
  internal static class Utilities
  {
    /// <summary>
    /// Returns the name of the property the expression reads, e.g. "Radius" for () => Radius.
    /// </summary>
    public static string NameOf<T>(Expression<Func<T>> property)
    {
      return ((MemberExpression)property.Body).Member.Name;
    }
  }
}
