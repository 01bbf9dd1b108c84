Imports System.Reflection
Imports System.Runtime.InteropServices
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories
Imports GARLERIX.Eagle

Namespace SceneEngine_Toolkit.PredefinedMeshes
''' <summary>
''' This class offers static access to PredefinedMeshes, implementing the <u>two Factories patterns in one</u>:
''' the Factory Method (refers to the process of instancing the classes) and the Abstract Factory (refers to the families grouping).
''' </summary>
Public Module PredefinedMeshModule

	''' <summary>
	''' Keeps one factory per enum value, created on first request; meshes and boxes are still
	''' rebuilt on every call.
	''' </summary>
	Private m_factories As New Dictionary(Of PredefinedMesh_e, IMeshFactory)()

	''' <summary>
	''' Get a predefined mesh.
	''' </summary>
	''' <param name="prefabMesh">An value of PredefinedMesh_e</param>
	''' <returns>A new instance of ELVENOMesh</returns>
	''' <exception cref="KeyNotFoundException">For Null prefabMesh value</exception>
	Public Function GetPrefabMesh(ByVal prefabMesh As PredefinedMesh_e) As TelvaBex.ELVENOMesh
		' For None, StoreFactoryMetaData adds nothing, so the lookup below throws
		' KeyNotFoundException.
		If Not m_factories.ContainsKey(prefabMesh) Then
			StoreFactoryMetaData(prefabMesh)
		End If

		Return m_factories(prefabMesh).Create().Item1
	End Function

	''' <summary>
	''' Get a predefined mesh.
	''' </summary>
	''' <param name="prefabMesh">An value of PredefinedMesh_e</param>
	''' <param name="mesh">Output</param>
	''' <returns>A boolean value indicating if it was successfull</returns>
	Public Function TryGetPrefabMesh(ByVal prefabMesh As PredefinedMesh_e, <Out()> ByRef mesh As TelvaBex.ELVENOMesh) As Boolean
		If Not m_factories.ContainsKey(prefabMesh) Then
			' Subscribe new factory (if is needed)
			If Not StoreFactoryMetaData(prefabMesh) Then
				mesh = Nothing
				Return False
			End If
		End If

		mesh = m_factories(prefabMesh).Create().Item1

		Return True
	End Function

	''' <summary>
	''' Get a valid axis-aligned box for a predefined mesh.
	''' </summary>
	''' <param name="prefabMesh">An value of PredefinedMesh_e</param>
	''' <returns>A new instance of AxisAlignBox</returns>
	''' <exception cref="KeyNotFoundException">For Null prefabMesh value</exception>
	Public Function GetPrefabMeshBox(ByVal prefabMesh As PredefinedMesh_e) As AxisAlignBox
		If Not m_factories.ContainsKey(prefabMesh) Then
			StoreFactoryMetaData(prefabMesh)
		End If

		' Create builds the full mesh as well; only the box is returned.
		Return m_factories(prefabMesh).Create().Item2
	End Function

	''' <summary>
	''' Get a valid axis-aligned box for a predefined mesh.
	''' </summary>
	''' <param name="prefabMesh">An value of PredefinedMesh_e</param>
	''' <param name="box">Output</param>
	''' <returns>A boolean value indicating if it was successfull</returns>
	Public Function TryGetPrefabMeshBox(ByVal prefabMesh As PredefinedMesh_e, <Out()> ByRef box As AxisAlignBox) As Boolean
		If Not m_factories.ContainsKey(prefabMesh) Then
			' Subscribe new factory (if is needed)
			If Not StoreFactoryMetaData(prefabMesh) Then
				box = Nothing
				Return False
			End If
		End If

		box = m_factories(prefabMesh).Create().Item2

		Return True
	End Function

	Private Function StoreFactoryMetaData(ByVal prefabMesh As PredefinedMesh_e) As Boolean
		If prefabMesh = PredefinedMesh_e.None Then
			Return False
		Else
			Dim enumType = GetType(PredefinedMesh_e)
			' Every member except None must carry MeshFactoryAttribute; otherwise TryCast yields
			' Nothing and reading FactoryType throws, even from the Try variants. An undefined
			' numeric value finds no member, and indexing (0) throws.
			Dim attr = enumType.GetMember(prefabMesh.ToString())(0).GetCustomAttribute(GetType(MeshFactoryAttribute))
			Dim factoryType = TryCast(attr, MeshFactoryAttribute).FactoryType
			' Every caller checks ContainsKey first, so Add is reached only for a key not yet
			' stored.
			m_factories.Add(prefabMesh, CType(Activator.CreateInstance(factoryType), IMeshFactory))
			Return True
		End If
	End Function

End Module 'PredefinedMeshModule
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes
