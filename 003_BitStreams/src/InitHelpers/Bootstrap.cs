namespace InitHelpers
{
    /// <summary>
    /// Start-up hook that every constructor calls first. The classes of this library keep no
    /// shared state to prepare, so touching it only makes sure the type is initialised.
    /// </summary>
    internal static class Bootstrap
    {
        internal static void Touch() { }
    }
}
