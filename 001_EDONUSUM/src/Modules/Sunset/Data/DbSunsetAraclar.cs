/*
 * Keeps the SunsetDatabase it is given. The constructor throws ArgumentNullException for null.
 */
using System;

namespace E_DONUSUM.Modules.Sunset.Data
{
    /// <summary>
    /// Vehicles (SUNSET_ARACLAR).
    /// </summary>
    public class DbSunsetAraclar
    {
        private readonly SunsetDatabase _database;

        public DbSunsetAraclar(SunsetDatabase database)
        {
            _database = database ?? throw new ArgumentNullException(nameof(database));
        }
    }
}
