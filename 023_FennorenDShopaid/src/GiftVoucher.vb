Imports System.Data.SqlClient

Imports Fennoren
