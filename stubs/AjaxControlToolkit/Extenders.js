// Stand-in for the AJAX Control Toolkit, which no registry here serves: the browser side of
// AutoCompleteExtender and TextBoxWatermarkExtender.
Type.registerNamespace('AjaxControlToolkit');

// Lists the service's answers for the typed text under the box; a click on one raises itemSelected.
AjaxControlToolkit.AutoCompleteBehavior = function(element) {
    AjaxControlToolkit.AutoCompleteBehavior.initializeBase(this, [element]);
    this._calls = 0;
};
AjaxControlToolkit.AutoCompleteBehavior.prototype = {
    initialize: function() {
        AjaxControlToolkit.AutoCompleteBehavior.callBaseMethod(this, 'initialize');
        var element = this.get_element();
        this._list = document.createElement('div');
        this._list.style.cssText = 'position:absolute;display:none;background:#fff;border:1px solid #888;cursor:pointer';
        element.parentNode.insertBefore(this._list, element.nextSibling);
        element.setAttribute('autocomplete', 'off');
        $addHandlers(element, { keyup: this._onKeyUp }, this);
        $addHandlers(this._list, { click: this._onClick }, this);
    },
    _onKeyUp: function() {
        // Only the answer to the latest call is shown.
        var call = ++this._calls;
        Sys.Net.WebServiceProxy.invoke(this.servicePath, this.serviceMethod, false,
            { prefixText: this.get_element().value, count: 10 },
            Function.createDelegate(this, function(items) { if (call === this._calls) this._show(items); }));
    },
    _show: function(items) {
        this._list.innerHTML = '';
        for (var i = 0; i < items.length; i++) {
            var pair = Sys.Serialization.JavaScriptSerializer.deserialize(items[i]);
            var item = document.createElement('div');
            item.appendChild(document.createTextNode(pair[0]));
            item._value = pair[1];
            this._list.appendChild(item);
        }
        this._list.style.display = items.length ? 'block' : 'none';
        this._raise('populated', Sys.EventArgs.Empty);
    },
    _onClick: function(e) {
        // The clicked element may be a child of an item; it has no value of its own.
        var item = e.target;
        if (item === this._list) return;
        this._list.style.display = 'none';
        this._raise('itemSelected', { get_item: function() { return item; }, get_value: function() { return item._value; } });
    },
    _raise: function(name, args) {
        var handler = this.get_events().getHandler(name);
        if (handler) handler(this, args);
    },
    get_completionList: function() { return this._list; },
    add_populated: function(handler) { this.get_events().addHandler('populated', handler); },
    add_itemSelected: function(handler) { this.get_events().addHandler('itemSelected', handler); }
};
AjaxControlToolkit.AutoCompleteBehavior.registerClass('AjaxControlToolkit.AutoCompleteBehavior', Sys.UI.Behavior);

// Shows the watermark as the box's placeholder, taken away while the box has focus.
AjaxControlToolkit.TextBoxWatermarkBehavior = function(element) {
    AjaxControlToolkit.TextBoxWatermarkBehavior.initializeBase(this, [element]);
};
AjaxControlToolkit.TextBoxWatermarkBehavior.prototype = {
    initialize: function() {
        AjaxControlToolkit.TextBoxWatermarkBehavior.callBaseMethod(this, 'initialize');
        $addHandlers(this.get_element(), { focus: this._onFocus, blur: this._onBlur }, this);
        this._onBlur();
    },
    _onFocus: function() { this.get_element().placeholder = ''; },
    _onBlur: function() { this.get_element().placeholder = this.watermarkText; }
};
AjaxControlToolkit.TextBoxWatermarkBehavior.registerClass('AjaxControlToolkit.TextBoxWatermarkBehavior', Sys.UI.Behavior);

if (typeof(Sys) !== 'undefined') Sys.Application.notifyScriptLoaded();
