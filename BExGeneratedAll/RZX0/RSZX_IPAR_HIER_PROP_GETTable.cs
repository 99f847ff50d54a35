/*
 * Exposes SAPTable as a list of RSZX_IPAR_HIER_PROP_GET rows. Every typed member forwards to the
 * base List, and the indexer getter casts back to the row type. The overrides give the base class
 * the element type and a new empty row when it asks.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SAP.Connector;
using System.Xml.Serialization;

namespace dramevel.bi.et.Communication.RZX0 {
	 [System.SerializableAttribute()]
	 public  class RSZX_IPAR_HIER_PROP_GETTable : SAPTable {
	  
		  public override System.Type GetElementType() {
			 return typeof(RSZX_IPAR_HIER_PROP_GET);
		 }
		  
		  public override object CreateNewRow() {
			 return new RSZX_IPAR_HIER_PROP_GET();
		 }
		  
		  public RSZX_IPAR_HIER_PROP_GET this[int index] {
			 get {
				 return ((RSZX_IPAR_HIER_PROP_GET)(base.List[index]));
			 }
			 set {
				 base.List[index] = value;
			}
		 }
		  
		  public int Add(RSZX_IPAR_HIER_PROP_GET value) {
			 return base.List.Add(value);
		 }
		  
		  /// <summary>
		  /// Insert places the row at index and moves the row already there, and every row after
		  /// it, up by one.
		  /// </summary>
		  public void Insert(int index, RSZX_IPAR_HIER_PROP_GET value) {
			 base.List.Insert(index, value);
		 }
		  
		  public int IndexOf(RSZX_IPAR_HIER_PROP_GET value) {
			 return base.List.IndexOf(value);
		 }
		  
		  public bool Contains(RSZX_IPAR_HIER_PROP_GET value) {
			 return base.List.Contains(value);
		 }
		  
		  public void Remove(RSZX_IPAR_HIER_PROP_GET value) {
			 base.List.Remove(value);
		 }
		  
		  public void CopyTo(RSZX_IPAR_HIER_PROP_GET[] array, int index) {
			 ((System.Collections.ICollection)(base.List)).CopyTo(array, index);
		 }
		
	 }
}
