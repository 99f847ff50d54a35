/*
 * Gives a list typed to RSZX_IPAR_COMP_LIST_FIND rows on top of SAPTable. Each member hands its
 * call to the base List and adds only a cast or a typed parameter. The two overrides tell the base
 * class which row type the table holds and give it a fresh, empty row.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0 {
	 [System.SerializableAttribute()]
	 public  class RSZX_IPAR_COMP_LIST_FINDTable : SAPTable {
	  
		  public override System.Type GetElementType() {
			 return typeof(RSZX_IPAR_COMP_LIST_FIND);
		 }
		  
		  public override object CreateNewRow() {
			 return new RSZX_IPAR_COMP_LIST_FIND();
		 }
		  
		  /// <summary>
		  /// The getter casts whatever the base list holds at index, so an item of another type put
		  /// there through base.List fails here with an InvalidCastException.
		  /// </summary>
		  public RSZX_IPAR_COMP_LIST_FIND this[int index] {
			 get {
				 return ((RSZX_IPAR_COMP_LIST_FIND)(base.List[index]));
			 }
			 set {
				 base.List[index] = value;
			}
		 }
		  
		  public int Add(RSZX_IPAR_COMP_LIST_FIND value) {
			 return base.List.Add(value);
		 }
		  
		  public void Insert(int index, RSZX_IPAR_COMP_LIST_FIND value) {
			 base.List.Insert(index, value);
		 }
		  
		  public int IndexOf(RSZX_IPAR_COMP_LIST_FIND value) {
			 return base.List.IndexOf(value);
		 }
		  
		  public bool Contains(RSZX_IPAR_COMP_LIST_FIND value) {
			 return base.List.Contains(value);
		 }
		  
		  public void Remove(RSZX_IPAR_COMP_LIST_FIND value) {
			 base.List.Remove(value);
		 }
		  
		  public void CopyTo(RSZX_IPAR_COMP_LIST_FIND[] array, int index) {
			 ((System.Collections.ICollection)(base.List)).CopyTo(array, index);
		 }
		
	 }
}
