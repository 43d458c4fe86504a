/*
 * Runs one SQL statement on the test database and returns its first cell, binding name/value pairs
 * as the business layer does.
 */
using System.Data.SqlClient;

namespace BusinessLayer.Tests
{
    static class Db
    {
        public static object Run(string sql, params object[] nameValuePairs)
        {
            using (SqlConnection conn = new SqlConnection("Data Source=localhost;Initial Catalog=OfficeToolsPro;User ID=sa;Password=sa"))
            using (SqlCommand cmd = new SqlCommand(sql, conn))
            {
                for (int i = 0; i + 1 < nameValuePairs.Length; i += 2)
                {
                    // Null values are bound as given, so callers pass DBNull.Value themselves for
                    // NULL.
                    cmd.Parameters.AddWithValue((string)nameValuePairs[i], nameValuePairs[i + 1]);
                }
                conn.Open();
                return cmd.ExecuteScalar();
            }
        }
    }
}
