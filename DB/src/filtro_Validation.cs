/*
 * Declares an empty public class with no state and an empty constructor.
 */
using System;
using System.Data.SqlTypes;
using System.Data.SqlClient;
using System.Dynamic;
using System.Data.Common;

namespace DB
{
		public class filtro_Validation
		{
			public filtro_Validation()
			{
			}
		}
	}
